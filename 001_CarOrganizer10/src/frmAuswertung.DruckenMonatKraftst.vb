' Prints a monthly fuel report into a given rectangle: an upper bar chart of consumption in litres
' per 100 km for each refuelling entry, and a lower chart of dots joined by lines for the cost per
' litre, with date labels beneath. Drucken_Monat_Kraftst draws on the Graphics of the print-page
' event it receives. It reads form state (the entry array MonatVerbr, the yearly array JahrVerbr
' and the reference date Datum) together with Optionen and GrafikOptionen. It calls
' Kraftstoffmonatsverbrauch before scaling, and reads the month's mean and maximum values only
' after that call. Both charts share one horizontal slot grid, so each entry's bar, cost dot and
' date sit in the same column. The pens, fonts and brushes it creates are disposed before either
' exit.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form


#Region "Druckfunktionen"

    ''' <summary>
    ''' Vertical layout is in fractions of Rahmen.Height: the upper baseline is at 0.45 and the
    ''' lower at 0.90, and each chart's full-scale value reaches SaeulenRahmenHoehe above its
    ''' baseline; sender is not used.
    ''' </summary>
    Private Sub Drucken_Monat_Kraftst(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Rahmen As Rectangle)
        ' Full-scale height of each chart. A value equal to Faktor_Achse rises 25 % of the frame,
        ' e.g. 200 units on an 800-unit frame, so the upper chart tops out at 0.20 and the lower
        ' at 0.65 of the height.
        Dim SaeulenRahmenHoehe As Single = Rahmen.Height * 0.25
        ' Used as both width and height of each cost dot, which is centred by subtracting half of
        ' it.
        Dim KreisRadius As Single = Rahmen.Height * 0.02
        Dim xAbstand, yAbstand As Single
        ' Both margins come from the width: xAbstand is the left inset where the y-axes stand, and
        ' yAbstand is used as the right inset of the baselines and slot grid.
        xAbstand = Rahmen.Width * 0.05
        yAbstand = Rahmen.Width * 0.05

        ' FarbeLinie1 draws axes, ticks and bar outlines; FarbeLinie2 and FarbeSaeule are
        ' recoloured from GrafikOptionen before they first draw, so their initial colours never
        ' appear.
        Dim FarbeLinie1 As New Pen(Color.Black)
        Dim FarbeLinie2 As New Pen(Color.Red)
        Dim Schriftart_Titel As New Drawing.Font("Arial", 14, FontStyle.Bold)
        Dim Schriftart_Achsen As New Drawing.Font("Arial", 12)
        Dim Schriftart_Werte As New Drawing.Font("Arial", 12, FontStyle.Bold)
        Dim FarbeSchrift As New SolidBrush(Color.Black)
        Dim FarbeSaeule As New SolidBrush(Color.Gray)
        Dim g As Drawing.Graphics = e.Graphics


        ' Titel
        If Optionen.Sprache = "Deutsch" Then
            ' "English" gets English text and any other Sprache value gets German; the upper title
            ' sits at 5 % of the height and the lower at 50 %.
            g.DrawString("Kraftstoffverbrauch in l / 100 km", _
            Schriftart_Titel, FarbeSchrift, _
            Rahmen.Left + Rahmen.Width * 0.05, _
            Rahmen.Top + Rahmen.Height * 0.05)
            g.DrawString("Kosten pro Liter", _
            Schriftart_Titel, FarbeSchrift, _
            Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.5)
        ElseIf Optionen.Sprache = "English" Then
            g.DrawString("Fuel consumption in ltr. / 100 km", _
            Schriftart_Titel, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.05, _
            Rahmen.Top + Rahmen.Height * 0.05)
            g.DrawString("Cost per liter", _
            Schriftart_Titel, FarbeSchrift, Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.5)
        Else ' deutsch als standard
            g.DrawString("Kraftstoffverbrauch in l / 100 km", _
            Schriftart_Titel, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.05, _
            Rahmen.Top + Rahmen.Height * 0.05)
            g.DrawString("Kosten pro Liter", _
            Schriftart_Titel, FarbeSchrift, Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.5)
        End If


        ' Zeichnen von Achsen und Linien
        g.DrawLine(FarbeLinie1, _
                   Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.45F, _
                   Rahmen.Left + Rahmen.Width - yAbstand, Rahmen.Top + Rahmen.Height * 0.45F)
        ' Baseline of the lower cost chart, at 90 % of the height.
        g.DrawLine(FarbeLinie1, _
                   Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.9F, _
                   Rahmen.Left + Rahmen.Width - yAbstand, Rahmen.Top + Rahmen.Height * 0.9F)
        ' Upper y-axis from its baseline up to 15 %, a little above the chart's full-scale mark at
        ' 20 %.
        g.DrawLine(FarbeLinie1, _
                   Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.45F, _
                   Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.15F)
        ' Lower y-axis up to 60 %, likewise above its full-scale mark at 65 %.
        g.DrawLine(FarbeLinie1, _
                   Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.9F, _
                   Rahmen.Left + xAbstand, Rahmen.Top + Rahmen.Height * 0.6F)

        If IsNothing(MonatVerbr) Then
            ' Titles and axes are already drawn, so an empty frame still prints; disposal happens
            ' here because the cleanup at the end is skipped.
            FarbeLinie1.Dispose() : FarbeLinie2.Dispose() : Schriftart_Titel.Dispose() : Schriftart_Achsen.Dispose() : Schriftart_Werte.Dispose() : FarbeSchrift.Dispose() : FarbeSaeule.Dispose()
            Exit Sub
        End If

        Dim SaeulenRahmenX As Single
        Dim MinDurchschnVerbr As Single
        ' The span between margins is split into one leading gap, then a bar and a gap per entry,
        ' giving 2n+1 slots for n entries. Up to 10 entries it stays at 21 slots so bars keep one
        ' width. E.g. a 600-unit span gives 600/21 ≈ 28.6 per slot, and 15 entries give 600/31 ≈
        ' 19.4.
        If UBound(MonatVerbr) <= 9 Then
            SaeulenRahmenX = (Rahmen.Width - yAbstand - xAbstand) / 21
        Else
            SaeulenRahmenX = (Rahmen.Width - yAbstand - xAbstand) / ((UBound(MonatVerbr) + 1) * 2 + 1)
        End If
        Dim GesamtKost As Single
        Dim MittelwVerbr As Single
        Dim MittelwVerbrKosten As Single
        Dim MaxDurchschnVerbr As Single
        ' MaxDurchschnVerbr, MittelwVerbr and MittelwVerbrKosten get no value in this method
        ' before this call; the scaling and mean labels below read them after it.
        Kraftstoffmonatsverbrauch(MonatVerbr, GesamtKost, MittelwVerbrKosten, MittelwVerbr, MaxDurchschnVerbr, MinDurchschnVerbr)

        Dim Faktor_Achse As Single

        ' Faktor_Achse becomes the next of 5, 10, 15 or 20 l/100 km above the maximum. Every bar
        ' and tick is drawn at value / Faktor_Achse × SaeulenRahmenHoehe above the 0.45 baseline.
        If MaxDurchschnVerbr > 0 And MaxDurchschnVerbr <= 5 Then
            Faktor_Achse = 5
            ' Ticks at 1 to 5, each a fifth of full scale; labels are moved one character width
            ' left of the axis and centred vertically on the tick.
            For i = 1 To 5
                Dim PosY As Single
                PosY = Rahmen.Top + (Rahmen.Height * 0.45 - SaeulenRahmenHoehe / 5 * i)
                g.DrawLine(FarbeLinie1, Rahmen.Left + xAbstand, PosY, Rahmen.Left + xAbstand + _
                           Rahmen.Width * 0.01F, PosY)
                g.DrawString(i, Schriftart_Achsen, FarbeSchrift, _
                      Rahmen.Left + xAbstand - g.MeasureString("X", Schriftart_Achsen).Width, _
                      PosY - g.MeasureString("X", Schriftart_Achsen).Height / 2)
            Next
        ElseIf MaxDurchschnVerbr > 5 And MaxDurchschnVerbr <= 10 Then
            Faktor_Achse = 10
            For i = 1 To 4
                Dim PosY As Single
                ' E.g. i = 3 gives 7.5, three quarters of SaeulenRahmenHoehe above the baseline.
                PosY = Rahmen.Top + (Rahmen.Height * 0.45 - SaeulenRahmenHoehe / 10 * (i * 2.5))
                g.DrawLine(FarbeLinie1, Rahmen.Left + xAbstand, PosY, Rahmen.Left + xAbstand + _
                           Rahmen.Width * 0.01F, PosY)
                g.DrawString(i * 2.5, Schriftart_Achsen, FarbeSchrift, _
                      Rahmen.Left + xAbstand - g.MeasureString("X.X", Schriftart_Achsen).Width, _
                      PosY - g.MeasureString("X", Schriftart_Achsen).Height / 2)
            Next
        ElseIf MaxDurchschnVerbr > 10 And MaxDurchschnVerbr <= 15 Then
            ' Ticks at 5, 10 and 15, each a third of full scale.
            Faktor_Achse = 15
            For i = 1 To 3
                Dim PosY As Single
                PosY = Rahmen.Top + (Rahmen.Height * 0.45 - SaeulenRahmenHoehe / 15 * (i * 5))
                g.DrawLine(FarbeLinie1, Rahmen.Left + xAbstand, PosY, Rahmen.Left + xAbstand + _
                           Rahmen.Width * 0.01F, PosY)
                g.DrawString(i * 5, Schriftart_Achsen, FarbeSchrift, _
                      Rahmen.Left + xAbstand - g.MeasureString("XX", Schriftart_Achsen).Width, _
                      PosY - g.MeasureString("X", Schriftart_Achsen).Height / 2)
            Next
        ElseIf MaxDurchschnVerbr > 15 And MaxDurchschnVerbr <= 20 Then
            ' Ticks at 5, 10, 15 and 20, each a quarter of full scale.
            Faktor_Achse = 20
            For i = 1 To 4
                Dim PosY As Single
                PosY = Rahmen.Top + (Rahmen.Height * 0.45 - SaeulenRahmenHoehe / 20 * (i * 5))
                g.DrawLine(FarbeLinie1, Rahmen.Left + xAbstand, PosY, Rahmen.Left + xAbstand + _
                           Rahmen.Width * 0.01F, PosY)
                g.DrawString(i * 5, Schriftart_Achsen, FarbeSchrift, _
                      Rahmen.Left + xAbstand - g.MeasureString("XX", Schriftart_Achsen).Width, _
                      PosY - g.MeasureString("X", Schriftart_Achsen).Height / 2)
            Next
        Else
            ' Above 20, or at 0 and below, no ticks are drawn and the highest bar exactly fills
            ' the full scale.
            Faktor_Achse = MaxDurchschnVerbr
        End If


        ' This guard keeps Faktor_Achse, which divides every bar height, away from zero and
        ' negative values.
        If MaxDurchschnVerbr > 0 Then
            Dim i As Integer
            Dim PosX As Single
            Dim SaeulenHoehe As Single
            ' The first bar starts one slot after the margin, past the leading gap; entry i's bar
            ' starts at xAbstand + (2i + 1) slots.
            PosX = Rahmen.Left + xAbstand + SaeulenRahmenX
            FarbeSaeule.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr
            ' Zeichnen des durchschn. Verbrauchs des Vormonats
            If Datum.Month > 1 Then
                ' Entry 0's consumption needs the odometer reading before the month's first
                ' refuelling, taken as the last KmStand of the previous month's JahrVerbr entry.
                ' In January no bar is drawn there, and its slot stays empty.
                If Not IsNothing(JahrVerbr(Datum.Month - 2).KmStand) Then
                    ' Positive readings and litres plus a strictly rising odometer guarantee a
                    ' positive distance for the division below.
                    If MonatVerbr(0).KmStand > 0 And MonatVerbr(0).Liter > 0 And _
                        JahrVerbr(Datum.Month - 2).KmStand( _
                            UBound(JahrVerbr(Datum.Month - 2).KmStand)) > 0 _
                        And MonatVerbr(0).KmStand > _
                            JahrVerbr(Datum.Month - 2).KmStand( _
                            UBound(JahrVerbr(Datum.Month - 2).KmStand)) Then
                        ' Litres per 100 km over the distance since the previous reading, e.g. 45
                        ' l from 12,000 to 12,600 km gives 100 × 45 / 600 = 7.5.
                        SaeulenHoehe = (100 * MonatVerbr(0).Liter / _
                        (MonatVerbr(0).KmStand - _
                        JahrVerbr(Datum.Month - 2).KmStand( _
                            UBound(JahrVerbr(Datum.Month - 2).KmStand))))
                        ' Bars grow upward from the baseline, so the top is the baseline minus the
                        ' height; 7.5 with Faktor_Achse 10 and a full scale of 200 gives a height
                        ' of 150.
                        g.FillRectangle(FarbeSaeule, _
                        PosX, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe, _
                        SaeulenRahmenX, SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe)
                        g.DrawRectangle(FarbeLinie1, _
                        PosX, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe, _
                        SaeulenRahmenX, SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe)
                        ' A value label goes above a bar only when "XX.XX" fits in two slots (bar
                        ' plus gap); otherwise the single mean label further down takes its place.
                        If GrafikOptionen.Check_WerteAnzeigen = True And _
                        g.MeasureString("XX.XX", Schriftart_Achsen).Width <= SaeulenRahmenX * 2 Then
                            g.DrawString(Format(SaeulenHoehe, "0.00"), Schriftart_Achsen, _
                            FarbeSchrift, PosX, _
                            Rahmen.Top + Rahmen.Height * 0.45 - _
                            SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe - _
                            g.MeasureString("X", Schriftart_Achsen).Height)
                        End If
                    End If
                End If
            End If
            ' Advances whether or not entry 0 got a bar, so later entries stay in their own
            ' columns.
            PosX += SaeulenRahmenX * 2
            If UBound(MonatVerbr) > 0 Then
                For i = 1 To UBound(MonatVerbr)
                    ' Each later entry measures its distance from the previous entry's odometer; a
                    ' missing or non-rising reading leaves the column empty.
                    If MonatVerbr(i).KmStand > 0 And MonatVerbr(i).Liter > 0 And _
                        MonatVerbr(i - 1).KmStand > 0 _
                        And MonatVerbr(i).KmStand > MonatVerbr(i - 1).KmStand Then
                        SaeulenHoehe = (100 * MonatVerbr(i).Liter / _
                        (MonatVerbr(i).KmStand - MonatVerbr(i - 1).KmStand))
                        g.FillRectangle(FarbeSaeule, _
                        PosX, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe, _
                        SaeulenRahmenX, SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe)
                        g.DrawRectangle(FarbeLinie1, _
                        PosX, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe, _
                        SaeulenRahmenX, SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe)
                        If GrafikOptionen.Check_WerteAnzeigen = True And _
                        g.MeasureString("XX.XX", Schriftart_Achsen).Width <= SaeulenRahmenX * 2 Then
                            g.DrawString(Format(SaeulenHoehe, "0.00"), Schriftart_Achsen, _
                            FarbeSchrift, PosX, _
                            Rahmen.Top + Rahmen.Height * 0.45 - _
                            SaeulenHoehe / Faktor_Achse * SaeulenRahmenHoehe - _
                            g.MeasureString("X", Schriftart_Achsen).Height)
                        End If
                    End If
                    ' Outside the If, so skipped entries still use up their slot.
                    PosX += SaeulenRahmenX * 2
                Next
            End If

            ' Only when per-bar labels are switched on but too wide: the mean MittelwVerbr is
            ' shown instead, at its own height on the scale, 62 % across the frame.
            If GrafikOptionen.Check_WerteAnzeigen = True And _
                g.MeasureString("XX.XX", Schriftart_Achsen).Width > SaeulenRahmenX * 2 Then
                FarbeSaeule.Color = Color.White
                ' The white box reaches a quarter line above and below the text drawn next,
                ' masking bars behind it. Its width comes from the German sample string for every
                ' language.
                g.FillRectangle(FarbeSaeule, Rahmen.Left + Rahmen.Width * 0.62F, _
                Rahmen.Top + Rahmen.Height * 0.43F - _
                MittelwVerbr / Faktor_Achse * SaeulenRahmenHoehe - _
                g.MeasureString("X", Schriftart_Achsen).Height * 0.75F, _
                g.MeasureString("Mittelwert: XX.XX l / 100 km", Schriftart_Achsen).Width, _
                g.MeasureString("X", Schriftart_Achsen).Height * 1.5F)
                ' Same language rule as the titles.
                If Optionen.Sprache = "Deutsch" Then
                    g.DrawString("Mittelwert: " & Format(MittelwVerbr, "0.00") & " l / 100 km", _
                    Schriftart_Achsen, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.62, _
                    Rahmen.Top + Rahmen.Height * 0.43 - _
                    MittelwVerbr / Faktor_Achse * SaeulenRahmenHoehe - _
                    g.MeasureString("X", Schriftart_Achsen).Height / 2)
                ElseIf Optionen.Sprache = "English" Then
                    g.DrawString("Average: " & Format(MittelwVerbr, "0.00") & " l / 100 km", _
                    Schriftart_Achsen, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.62, _
                    Rahmen.Top + Rahmen.Height * 0.43 - _
                    MittelwVerbr / Faktor_Achse * SaeulenRahmenHoehe - _
                    g.MeasureString("X", Schriftart_Achsen).Height / 2)
                Else
                    g.DrawString("Mittelwert: " & Format(MittelwVerbr, "0.00") & " l / 100 km", _
                    Schriftart_Achsen, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.62, _
                    Rahmen.Top + Rahmen.Height * 0.43 - _
                    MittelwVerbr / Faktor_Achse * SaeulenRahmenHoehe - _
                    g.MeasureString("X", Schriftart_Achsen).Height / 2)
                End If
            End If
        End If

        ' Linie  Kraftstoffkosten
        MaxDurchschnVerbr = 0
        ' MaxDurchschnVerbr is reused for the highest cost per litre; entries without litres are
        ' skipped to avoid dividing by zero. E.g. cost 72 for 45 l gives 1.6.
        For i = 0 To UBound(MonatVerbr)
            With MonatVerbr(i)
                If .Liter > 0 Then
                    If MaxDurchschnVerbr < .Kosten / .Liter Then
                        MaxDurchschnVerbr = .Kosten / .Liter
                    End If
                End If
            End With
        Next
        ' Divided by the same currency factor as Kosten_l below, so the axis matches the plotted
        ' dots.
        MaxDurchschnVerbr /= Optionen.StdWaehrung.Faktor


        ' Full scale becomes 1, 2 or 3 per litre, with ticks at quarters, halves or whole units.
        ' Above 3, or at 0, Faktor_Achse is the maximum itself and no ticks are drawn.
        If MaxDurchschnVerbr > 0 And MaxDurchschnVerbr <= 1 Then
            Faktor_Achse = 1
            For i = 1 To 4
                Dim PosY As Single
                ' E.g. i = 2 gives 0.5, half of full scale above the 0.90 baseline.
                PosY = Rahmen.Top + Rahmen.Height * 0.9 - SaeulenRahmenHoehe / 1 * i * 0.25
                g.DrawLine(FarbeLinie1, Rahmen.Left + xAbstand, PosY, Rahmen.Left + xAbstand + _
                           Rahmen.Width * 0.01F, PosY)
                g.DrawString(i * 0.25, Schriftart_Achsen, FarbeSchrift, _
                      Rahmen.Left + xAbstand - g.MeasureString("X.XX", Schriftart_Achsen).Width, _
                      PosY - g.MeasureString("X", Schriftart_Achsen).Height / 2)
            Next
        ElseIf MaxDurchschnVerbr > 1 And MaxDurchschnVerbr <= 2 Then
            Faktor_Achse = 2
            For i = 1 To 4
                Dim PosY As Single
                PosY = Rahmen.Top + Rahmen.Height * 0.9 - SaeulenRahmenHoehe / 2 * (i * 0.5)
                g.DrawLine(FarbeLinie1, Rahmen.Left + xAbstand, PosY, Rahmen.Left + xAbstand + _
                           Rahmen.Width * 0.01F, PosY)
                g.DrawString(i * 0.5, Schriftart_Achsen, FarbeSchrift, _
                      Rahmen.Left + xAbstand - g.MeasureString("X.X", Schriftart_Achsen).Width, _
                      PosY - g.MeasureString("X", Schriftart_Achsen).Height / 2)
            Next
        ElseIf MaxDurchschnVerbr > 2 And MaxDurchschnVerbr <= 3 Then
            Faktor_Achse = 3
            For i = 1 To 3
                Dim PosY As Single
                PosY = Rahmen.Top + Rahmen.Height * 0.9 - SaeulenRahmenHoehe / 3 * (i)
                g.DrawLine(FarbeLinie1, Rahmen.Left + xAbstand, PosY, Rahmen.Left + xAbstand + _
                           Rahmen.Width * 0.01F, PosY)
                g.DrawString(i, Schriftart_Achsen, FarbeSchrift, _
                      Rahmen.Left + xAbstand - g.MeasureString("X", Schriftart_Achsen).Width, _
                      PosY - g.MeasureString("X", Schriftart_Achsen).Height / 2)
            Next
        Else
            ' No ticks here; the highest dot lands exactly on the full scale.
            Faktor_Achse = MaxDurchschnVerbr
        End If


        ' Same guard as for the bars, keeping Faktor_Achse above zero for the dot heights.
        If MaxDurchschnVerbr > 0 Then
            FarbeLinie2.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
            FarbeSaeule.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
            Dim i As Integer
            Dim PosX As Single
            Dim Kosten_l As Single
            ' 1.5 slots in is the centre of each entry's bar column above, so entry i's dot sits
            ' at xAbstand + (2i + 1.5) slots.
            PosX = Rahmen.Left + xAbstand + SaeulenRahmenX * 1.5
            For i = 0 To UBound(MonatVerbr)
                ' Entries without litres, or with a cost of -1 or lower, get no dot, but their
                ' date label below is still drawn.
                If MonatVerbr(i).Liter > 0 And MonatVerbr(i).Kosten > -1 Then
                    ' E.g. cost 72 for 45 l with a currency factor of 1 gives 1.60, plotted at
                    ' 1.60 / 2 of full scale when Faktor_Achse is 2.
                    Kosten_l = (MonatVerbr(i).Kosten) / MonatVerbr(i).Liter
                    Kosten_l /= Optionen.StdWaehrung.Faktor
                    g.FillEllipse(FarbeSaeule, PosX - KreisRadius / 2, _
                       Rahmen.Top + Rahmen.Height * 0.9F - Kosten_l / Faktor_Achse * SaeulenRahmenHoehe - _
                       KreisRadius / 2, KreisRadius, KreisRadius)
                    g.DrawEllipse(FarbeLinie2, PosX - KreisRadius / 2, _
                       Rahmen.Top + Rahmen.Height * 0.9F - Kosten_l / Faktor_Achse * SaeulenRahmenHoehe - _
                       KreisRadius / 2, KreisRadius, KreisRadius)
                    ' The label is centred on the dot and raised one line height plus 2 units
                    ' above its centre.
                    If GrafikOptionen.Check_WerteAnzeigen = True And _
                    g.MeasureString("X.XX", Schriftart_Achsen).Width <= SaeulenRahmenX * 2 Then
                        g.DrawString(Format(Kosten_l, "0.00"), Schriftart_Achsen, _
                        FarbeSchrift, PosX - (g.MeasureString("X.XX", Schriftart_Achsen).Width / 2), _
                        Rahmen.Top + Rahmen.Height * 0.9 - _
                        Kosten_l / Faktor_Achse * SaeulenRahmenHoehe - _
                        g.MeasureString("X", Schriftart_Achsen).Height - 2)
                    End If
                End If
                ' The date is drawn as "dd.MM." when that fits in two slots. It starts half a slot
                ' left of the dot, at the bar's left edge, just below the baseline at 91 %.
                If g.MeasureString("XX.XX.", Schriftart_Achsen).Width <= SaeulenRahmenX * 2 Then
                    g.DrawString(Format(MonatVerbr(i).Datum.Day, "00") + "." + _
                    Format(MonatVerbr(i).Datum.Month, "00") + ".", _
                    Schriftart_Achsen, FarbeSchrift, _
                    PosX - SaeulenRahmenX / 2, _
                    Rahmen.Top + Rahmen.Height * 0.91)
                End If
                ' Advances for every entry, keeping dates and dots in step with the bars.
                PosX += SaeulenRahmenX * 2
            Next
            ' Goes back to the first dot's centre for the connecting segments.
            PosX = Rahmen.Left + xAbstand + SaeulenRahmenX * 1.5
            If UBound(MonatVerbr) > 0 Then
                For i = 1 To UBound(MonatVerbr)
                    ' A segment joins entries i-1 and i only when both have a dot under the same
                    ' conditions as above, so gaps break the line. Heights are recomputed as
                    ' Kosten / (Liter × Faktor), equal to Kosten_l.
                    If MonatVerbr(i).Liter > 0 And MonatVerbr(i - 1).Liter > 0 And _
                    MonatVerbr(i).Kosten > -1 And MonatVerbr(i - 1).Kosten > -1 Then
                        g.DrawLine(FarbeLinie2, PosX, _
                        Rahmen.Top + Rahmen.Height * 0.9F - _
                        (MonatVerbr(i - 1).Kosten / (MonatVerbr(i - 1).Liter * Optionen.StdWaehrung.Faktor)) / _
                        Faktor_Achse * SaeulenRahmenHoehe, _
                        PosX + SaeulenRahmenX * 2, _
                        Rahmen.Top + Rahmen.Height * 0.9F - _
                        (MonatVerbr(i).Kosten / (MonatVerbr(i).Liter * Optionen.StdWaehrung.Faktor)) / _
                        Faktor_Achse * SaeulenRahmenHoehe)
                    End If
                    PosX += SaeulenRahmenX * 2
                Next
            End If

            ' Ausgabe Mittelwert
            If MittelwVerbrKosten > -1 Then
                ' FarbeLinie2 is restyled only after all connecting segments are drawn, so those
                ' stay solid.
                FarbeLinie2.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                FarbeLinie2.DashStyle = Drawing.Drawing2D.DashStyle.Dash
                ' The mean line is inset 5 % of the width from both ends of the baseline.
                g.DrawLine(FarbeLinie2, _
                Rahmen.Left + xAbstand + Rahmen.Width * 0.05F, _
                Rahmen.Top + Rahmen.Height * 0.9F - _
                MittelwVerbrKosten / Faktor_Achse * SaeulenRahmenHoehe, _
                Rahmen.Left + Rahmen.Width - yAbstand - Rahmen.Width * 0.05F, _
                Rahmen.Top + Rahmen.Height * 0.9F - _
                MittelwVerbrKosten / Faktor_Achse * SaeulenRahmenHoehe)
                FarbeSaeule.Color = Color.White
                ' The white box sits just below the mean line, 0.3 line heights down, and masks
                ' dots and segments behind the label drawn at the same position.
                g.FillRectangle(FarbeSaeule, Rahmen.Left + Rahmen.Width * 0.62F, _
                Rahmen.Top + Rahmen.Height * 0.9F - _
                MittelwVerbrKosten / Faktor_Achse * SaeulenRahmenHoehe + _
                g.MeasureString("X", Schriftart_Achsen).Height * 0.3F, _
                g.MeasureString("Mittelwert: X.XX XXX/l", Schriftart_Achsen).Width, _
                g.MeasureString("X", Schriftart_Achsen).Height)
                ' Same language rule; the currency name comes from Optionen.StdWaehrung.Name.
                If Optionen.Sprache = "Deutsch" Then
                    g.DrawString("Mittelwert: " & Format(MittelwVerbrKosten, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", _
                    Schriftart_Achsen, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.62, _
                    Rahmen.Top + Rahmen.Height * 0.9 - _
                    MittelwVerbrKosten / Faktor_Achse * SaeulenRahmenHoehe + _
                    g.MeasureString("X", Schriftart_Achsen).Height * 0.3)
                ElseIf Optionen.Sprache = "English" Then
                    g.DrawString("Average: " & Format(MittelwVerbrKosten, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", _
                    Schriftart_Achsen, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.62, _
                    Rahmen.Top + Rahmen.Height * 0.9 - _
                    MittelwVerbrKosten / Faktor_Achse * SaeulenRahmenHoehe + _
                    g.MeasureString("X", Schriftart_Achsen).Height * 0.3)
                Else
                    g.DrawString("Mittelwert: " & Format(MittelwVerbrKosten, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", _
                    Schriftart_Achsen, FarbeSchrift, Rahmen.Left + Rahmen.Width * 0.62, _
                    Rahmen.Top + Rahmen.Height * 0.9 - _
                    MittelwVerbrKosten / Faktor_Achse * SaeulenRahmenHoehe + _
                    g.MeasureString("X", Schriftart_Achsen).Height * 0.3)
                End If
            End If


        End If

        ' Releases the GDI objects on the normal path, as the early exit does.
        FarbeLinie1.Dispose() : FarbeLinie2.Dispose() : Schriftart_Titel.Dispose() : Schriftart_Achsen.Dispose() : Schriftart_Werte.Dispose() : FarbeSchrift.Dispose() : FarbeSaeule.Dispose()
    End Sub

#End Region


End Class
