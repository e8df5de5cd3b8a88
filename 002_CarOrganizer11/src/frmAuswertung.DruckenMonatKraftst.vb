' Draws two stacked charts inside the rectangle Rahmen on a printed page: fuel consumption in
' l/100 km as bars rising from a baseline at 45 % of the height, and price per litre as dots
' joined by a line rising from a baseline at 90 %. Both charts share the column pitch Z, which is
' derived from the number of MonatVerbr entries, so bar i and cost point i sit in the same column.
' Consumption comes from odometer differences between consecutive entries. The first entry is
' compared with the last reading found in JahrVerbr for an earlier slot. Axis scale, tick labels
' and value labels are chosen from the largest value each chart must show, and every pen, font and
' brush created in the method is disposed at its end.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rahmen bounds everything drawn, and every position is a fraction of its width or height, so
    ''' the layout scales with the printable area. Only e.Graphics is used from the event arguments;
    ''' sender is not read.
    ''' </summary>
    Private Sub Drucken_Monat_Kraftst(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Rahmen As Rectangle)
        'Zeichnet ein Koordinatensystem für die Kraftstoff-Verbrauchs-Diagramme
        Dim sp_Y As Single, sp_X As Single 'Abstand zum Ursprungstick
        Dim sp_Kreis As Single 'Durchmesser der Kreise zur Kennzeichnung der Kosten (Y-Achse)
        Dim G As Graphics 'Grafik-Objekt
        Dim Stift As Pen, RedPen As Pen
        Dim FontKopf As Font, FontStandard As Font, FontFett As Font
        Dim BrushBlack As SolidBrush, BrushGray As SolidBrush

        Dim i As Integer
        Dim MaxWert As Single, PosY As Single
        Dim KraftstMittel As Single, KostenMittel As Single, KostenWert As Single
        'Faktor_Achse: Ganze Maßeinheit der Skalierung
        Dim Faktor_Achse As Single
        Dim Startpunkt As Single
        ' Hoehe, set below as a quarter of Rahmen.Height, is the pixel height that a value equal
        ' to Faktor_Achse reaches. For example, a frame 1000 high gives charts 250 high, and the
        ' upper chart spans from 45 % up to 20 % of the height.
        Dim Hoehe As Single
        ' z and Z are the same variable, because Visual Basic names ignore case.
        Dim z As Single, SaeulenHoehe As Single
        Dim GesamtKost As Single 'ZwischenWert
        Dim MinWert As Single 'ZwischenWert

        'Höhe eines Diagrammabschnitts
        Hoehe = Rahmen.Height * 0.25
        'Ränder für den unteren (Monats-)Teil
        sp_X = Rahmen.Width * 0.05
        ' sp_Y is also taken from the width and serves only as the right-hand margin, subtracted
        ' from the right edge of Rahmen.
        sp_Y = Rahmen.Width * 0.05
        'Durchmesser der Monatskreise = Höhe des Diagramms * 0,02
        sp_Kreis = Rahmen.Height * 0.02

        ' These objects are created on every call and are released by the Dispose chain at the end
        ' of the method.
        Stift = New Pen(Color.Black)
        RedPen = New Pen(Color.Red)

        FontKopf = New Font("Arial", 14, FontStyle.Bold)
        FontStandard = New Font("Arial", 12)
        FontFett = New Font("Arial", 12, FontStyle.Bold)

        BrushBlack = New SolidBrush(Color.Black)
        BrushGray = New SolidBrush(Color.Gray)
        ' G belongs to the print event and is not disposed here, unlike the objects created above.
        G = e.Graphics

        'Überschriften und Achsenbeschriftungen ausgeben
        Select Case Optionen.Sprache
            ' Any language other than English falls back to the German captions. The titles sit at
            ' 5 % and 50 % of the height, above the upper and lower chart.
            Case "Deutsch"
                G.DrawString("Kraftstoffverbrauch in l / 100 km", FontKopf, BrushBlack, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
                G.DrawString("Kosten pro Liter", FontKopf, BrushBlack, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.5)
            Case "English"
                G.DrawString("Fuel consumption in ltr. / 100 km", FontKopf, BrushBlack, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
                G.DrawString("Cost per liter", FontKopf, BrushBlack, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.5)
            Case Else
                G.DrawString("Kraftstoffverbrauch in l / 100 km", FontKopf, BrushBlack, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
                G.DrawString("Kosten pro Liter", FontKopf, BrushBlack, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.5)
        End Select

        'Rahmeneinteilung des Diagrammes zeichnen
        'unteren ABSCHNITT markieren 
        G.DrawLine(Stift, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.45F, Rahmen.Left + Rahmen.Width - sp_Y, Rahmen.Top + Rahmen.Height * 0.45F)
        ' These are the baselines of the two charts: bars grow up from 45 % of the height and cost
        ' points from 90 %. Every y value below is measured from one of these lines.
        G.DrawLine(Stift, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.9F, Rahmen.Left + Rahmen.Width - sp_Y, Rahmen.Top + Rahmen.Height * 0.9F)
        'linke Begrenzung des Unteren Teils
        G.DrawLine(Stift, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.45F, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.15F)
        ' The left axes reach 30 % of the height above each baseline, slightly taller than the 25
        ' % that Hoehe allows for a full-scale value.
        G.DrawLine(Stift, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.9F, Rahmen.Left + sp_X, Rahmen.Top + Rahmen.Height * 0.6F)

        ' Without MonatVerbr, only the captions and the empty frames are printed.
        If Not IsNothing(MonatVerbr) Then

            'Z: Abstand zwischen einzelnen Balken in Monats-Ansicht
            If UBound(MonatVerbr) <= 9 Then
                ' Each entry gets a bar Z wide followed by a gap Z wide, plus one leading gap, so
                ' n entries need 2n + 1 slots. Up to ten entries the width is split into 21 slots,
                ' as if there were ten, so a few bars keep a fixed width.
                Z = (Rahmen.Width - sp_Y - sp_X) / 21
            Else
                ' For example, 12 entries give UBound 11, so (11 + 1) * 2 + 1 = 25 slots.
                Z = (Rahmen.Width - sp_Y - sp_X) / ((UBound(MonatVerbr) + 1) * 2 + 1)
            End If

            ' The code below reads MaxWert, KraftstMittel and KostenMittel after this call to pick
            ' the axis scale and to place the average labels.
            Call Kraftstoffmonatsverbrauch(MonatVerbr, GesamtKost, KostenMittel, KraftstMittel, MaxWert, MinWert)

            'Eigentliches Kraftstoffverbrauchs-Diagramm ausgeben
            If MaxWert > 0 And MaxWert <= 5 Then
                'Hauptmaße des Diagramms festlegen
                Faktor_Achse = 5
                ' The axis top is the next step of 5 at or above MaxWert. Each tick lies value /
                ' Faktor_Achse * Hoehe above the baseline; with Hoehe 250, tick 3 on a 5 axis lies
                ' 150 above the 45 % line.
                For i = 1 To 5
                    PosY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe / 5 * i)
                    G.DrawLine(Stift, Rahmen.Left + sp_X, PosY, Rahmen.Left + sp_X + Rahmen.Width * 0.01F, PosY)
                    ' The label is shifted left by the width of a sample string with one character
                    ' per digit, so the text ends at the axis and is centred vertically on the
                    ' tick.
                    G.DrawString(i, FontStandard, BrushBlack, Rahmen.Left + sp_X - G.MeasureString("X", FontStandard).Width, PosY - G.MeasureString("X", FontStandard).Height / 2)
                Next
            ElseIf MaxWert > 5 And MaxWert <= 10 Then
                'Skalierung: 2,5 l je Strich
                Faktor_Achse = 10
                For i = 1 To 4
                    ' For example, MaxWert 7.5 falls in this band. Tick i = 2 stands for 5 l and
                    ' lies 250 / 10 * 5 = 125 above the baseline when Hoehe is 250.
                    PosY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe / 10 * (i * 2.5))
                    G.DrawLine(Stift, Rahmen.Left + sp_X, PosY, Rahmen.Left + sp_X + Rahmen.Width * 0.01F, PosY)
                    G.DrawString(i * 2.5, FontStandard, BrushBlack, Rahmen.Left + sp_X - G.MeasureString("X.X", FontStandard).Width, PosY - G.MeasureString("X", FontStandard).Height / 2)
                Next
            ElseIf MaxWert > 10 And MaxWert <= 15 Then
                'Skalierung: 5 l je Strich
                Faktor_Achse = 15
                For i = 1 To 3
                    PosY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe / 15 * (i * 5))
                    G.DrawLine(Stift, Rahmen.Left + sp_X, PosY, Rahmen.Left + sp_X + Rahmen.Width * 0.01F, PosY)
                    G.DrawString(i * 5, FontStandard, BrushBlack, Rahmen.Left + sp_X - G.MeasureString("XX", FontStandard).Width, PosY - G.MeasureString("X", FontStandard).Height / 2)
                Next
            ElseIf MaxWert > 15 And MaxWert <= 20 Then
                'Skalierung: 5 l je Strich
                Faktor_Achse = 20
                For i = 1 To 4
                    PosY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe / 20 * (i * 5))
                    G.DrawLine(Stift, Rahmen.Left + sp_X, PosY, Rahmen.Left + sp_X + Rahmen.Width * 0.01F, PosY)
                    G.DrawString(i * 5, FontStandard, BrushBlack, Rahmen.Left + sp_X - G.MeasureString("XX", FontStandard).Width, PosY - G.MeasureString("X", FontStandard).Height / 2)
                Next
            Else
                ' Above 20 no ticks are drawn and the axis top is MaxWert itself, so the tallest
                ' bar exactly fills Hoehe. A MaxWert of 0 or less also lands here, but the bar
                ' drawing below is then skipped.
                Faktor_Achse = MaxWert
            End If


            If MaxWert > 0 Then
                ' The first bar starts after one leading gap of Z.
                Startpunkt = Rahmen.Left + sp_X + Z

                BrushGray.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr
                ' The first entry needs an earlier odometer reading. JahrVerbr is searched
                ' downward from index Datum.Month - 2 to 0, and the last KmStand of the first slot
                ' that has readings is used. When Datum.Month is 1, no search happens and the
                ' first column stays empty.
                If Datum.Month > 1 Then
                    For i = Datum.Month - 2 To 0 Step -1
                        If Not IsNothing(JahrVerbr(i).KmStand) Then
                            If MonatVerbr(0).KmStand > 0 And MonatVerbr(0).Liter > 0 And JahrVerbr(i).KmStand(UBound(JahrVerbr(i).KmStand)) > 0 And MonatVerbr(0).KmStand > JahrVerbr(i).KmStand(UBound(JahrVerbr(i).KmStand)) Then
                                ' Consumption is litres / distance * 100; for example, 45 l over
                                ' 600 km gives 7.5 l/100 km.
                                SaeulenHoehe = 100 * MonatVerbr(0).Liter / (MonatVerbr(0).KmStand - JahrVerbr(i).KmStand(UBound(JahrVerbr(i).KmStand)))
                                ' The bar height is the value as a share of Faktor_Achse times
                                ' Hoehe, drawn upward from the baseline; 7.5 on a 10 axis with
                                ' Hoehe 250 gives a bar 187.5 high.
                                G.FillRectangle(BrushGray, Startpunkt, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * Hoehe, Z, SaeulenHoehe / Faktor_Achse * Hoehe)
                                G.DrawRectangle(Stift, Startpunkt, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * Hoehe, Z, SaeulenHoehe / Faktor_Achse * Hoehe)

                                ' A value is printed above its bar only when a two-digit sample
                                ' value fits within the 2 * Z column pitch.
                                If GrafikOptionen.Check_WerteAnzeigen_Kraftst And G.MeasureString("XX.XX", FontStandard).Width <= (2 * Z) Then
                                    G.DrawString(Format(SaeulenHoehe, "0.00"), FontStandard, BrushBlack, Startpunkt, Rahmen.Top + Rahmen.Height * 0.45 - SaeulenHoehe / Faktor_Achse * Hoehe - G.MeasureString("X", FontStandard).Height)
                                End If

                            End If
                            ' The search stops at the first slot with readings even when the
                            ' checks above rejected it, so older slots are never tried.
                            Exit For
                        End If
                    Next

                End If

                ' The step of 2 * Z is taken whether or not a bar was drawn, which keeps every
                ' entry in its own column.
                Startpunkt += (2 * Z)

                If UBound(MonatVerbr) > 0 Then
                    For i = 1 To UBound(MonatVerbr)
                        ' Entry i is compared with entry i - 1. A zero reading or an odometer that
                        ' does not increase leaves the column empty, which also avoids a division
                        ' by zero.
                        If MonatVerbr(i).KmStand > 0 And MonatVerbr(i).Liter > 0 And MonatVerbr(i - 1).KmStand > 0 And MonatVerbr(i).KmStand > MonatVerbr(i - 1).KmStand Then
                            SaeulenHoehe = 100 * MonatVerbr(i).Liter / (MonatVerbr(i).KmStand - MonatVerbr(i - 1).KmStand)

                            G.FillRectangle(BrushGray, Startpunkt, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * Hoehe, Z, SaeulenHoehe / Faktor_Achse * Hoehe)
                            G.DrawRectangle(Stift, Startpunkt, Rahmen.Top + Rahmen.Height * 0.45F - SaeulenHoehe / Faktor_Achse * Hoehe, Z, SaeulenHoehe / Faktor_Achse * Hoehe)
                            If GrafikOptionen.Check_WerteAnzeigen_Kraftst And G.MeasureString("XX.XX", FontStandard).Width <= (2 * Z) Then
                                G.DrawString(Format(SaeulenHoehe, "0.00"), FontStandard, BrushBlack, Startpunkt, Rahmen.Top + Rahmen.Height * 0.45 - SaeulenHoehe / Faktor_Achse * Hoehe - G.MeasureString("X", FontStandard).Height)
                            End If
                        End If
                        Startpunkt += (2 * Z)
                    Next
                End If
                ' When value labels are wanted but are too wide for the columns, the consumption
                ' average is printed once instead. It goes on a white box at 62 % of the width,
                ' roughly level with KraftstMittel on the axis.
                If GrafikOptionen.Check_WerteAnzeigen_Kraftst And G.MeasureString("XX.XX", FontStandard).Width > (2 * Z) Then
                    BrushGray.Color = Color.White
                    G.FillRectangle(BrushGray, Rahmen.Left + Rahmen.Width * 0.62F, Rahmen.Top + Rahmen.Height * 0.43F - KraftstMittel / Faktor_Achse * Hoehe - G.MeasureString("X", FontStandard).Height * 0.75F, G.MeasureString("Mittelwert: XX.XX l / 100 km", FontStandard).Width, G.MeasureString("X", FontStandard).Height * 1.5F)
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            G.DrawString("Mittelwert: " & Format(KraftstMittel, "0.00") & " l / 100 km", FontStandard, BrushBlack, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + Rahmen.Height * 0.43 - KraftstMittel / Faktor_Achse * Hoehe - G.MeasureString("X", FontStandard).Height / 2)
                        Case "English"
                            G.DrawString("Average: " & Format(KraftstMittel, "0.00") & " l / 100 km", FontStandard, BrushBlack, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + Rahmen.Height * 0.43 - KraftstMittel / Faktor_Achse * Hoehe - G.MeasureString("X", FontStandard).Height / 2)
                        Case Else
                            G.DrawString("Mittelwert: " & Format(KraftstMittel, "0.00") & " l / 100 km", FontStandard, BrushBlack, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + Rahmen.Height * 0.43 - KraftstMittel / Faktor_Achse * Hoehe - G.MeasureString("X", FontStandard).Height / 2)
                    End Select
                End If
            End If

            'Eigentliche KOSTEN-Diagramm ausgeben
            MaxWert = 0
            ' The cost scale is rebuilt from scratch. MaxWert becomes the highest cost per litre
            ' among entries with litres, and is then divided by the currency factor, the same
            ' conversion each point uses below.
            For i = 0 To UBound(MonatVerbr)
                If MonatVerbr(i).Liter > 0 Then
                    If MonatVerbr(i).Kosten / MonatVerbr(i).Liter > MaxWert Then MaxWert = MonatVerbr(i).Kosten / MonatVerbr(i).Liter
                End If
            Next i

            'Diagramm umrechnen
            MaxWert = MaxWert / Optionen.StdWaehrung.Faktor


            'Hauptmaße des Diagramms festlegen
            If MaxWert > 0 And MaxWert <= 1 Then
                'Skalierung: 0.25 je Strich (<=1)
                Faktor_Achse = 1
                ' The axis top is 1, 2 or 3 currency units, with four, four and three ticks
                ' respectively.
                For i = 1 To 4
                    PosY = Rahmen.Top + Rahmen.Height * 0.9 - Hoehe / 1 * i * 0.25
                    G.DrawLine(Stift, Rahmen.Left + sp_X, PosY, Rahmen.Left + sp_X + Rahmen.Width * 0.01F, PosY)
                    G.DrawString(i * 0.25, FontStandard, BrushBlack, Rahmen.Left + sp_X - G.MeasureString("X.XX", FontStandard).Width, PosY - G.MeasureString("X", FontStandard).Height / 2)
                Next
            ElseIf MaxWert > 1 And MaxWert <= 2 Then
                'Skalierung: 0.5 je Strich (<= 2)
                Faktor_Achse = 2
                ' For example, MaxWert 1.6 falls in this band, giving ticks at 0.5, 1, 1.5 and 2.
                For i = 1 To 4
                    PosY = Rahmen.Top + Rahmen.Height * 0.9 - Hoehe / 2 * (i * 0.5)
                    G.DrawLine(Stift, Rahmen.Left + sp_X, PosY, Rahmen.Left + sp_X + Rahmen.Width * 0.01F, PosY)
                    G.DrawString(i * 0.5, FontStandard, BrushBlack, Rahmen.Left + sp_X - G.MeasureString("X.X", FontStandard).Width, PosY - G.MeasureString("X", FontStandard).Height / 2)
                Next
            ElseIf MaxWert > 2 And MaxWert <= 3 Then
                'Skalierung: 1 je Strich (<= 3)
                Faktor_Achse = 3
                For i = 1 To 3
                    PosY = Rahmen.Top + Rahmen.Height * 0.9 - Hoehe / 3 * i
                    G.DrawLine(Stift, Rahmen.Left + sp_X, PosY, Rahmen.Left + sp_X + Rahmen.Width * 0.01F, PosY)
                    G.DrawString(i, FontStandard, BrushBlack, Rahmen.Left + sp_X - G.MeasureString("X", FontStandard).Width, PosY - G.MeasureString("X", FontStandard).Height / 2)
                Next
            Else
                ' Above 3 no ticks are drawn, and the highest point reaches exactly Hoehe above
                ' the baseline.
                Faktor_Achse = MaxWert
            End If


            If MaxWert > 0 Then
                ' The point fill and the connecting line share one configured colour; BrushGray is
                ' reused for the fill.
                RedPen.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                BrushGray.Color = GrafikOptionen.Farbe_Linie_KraftstKosten

                'Startpunkt festlegen
                Startpunkt = Rahmen.Left + sp_X + Z * 1.5
                ' Startpunkt begins at left + sp_X + 1.5 * Z, the centre of the first bar column,
                ' so each cost point sits above the middle of its bar.
                For i = 0 To UBound(MonatVerbr)
                    ' A Kosten value of -1 or less is treated as unknown and gets no point.
                    If MonatVerbr(i).Liter > 0 And MonatVerbr(i).Kosten > -1 Then
                        KostenWert = MonatVerbr(i).Kosten / MonatVerbr(i).Liter
                        KostenWert = KostenWert / Optionen.StdWaehrung.Faktor
                        ' Each circle of diameter sp_Kreis is centred on its point by subtracting
                        ' half the diameter from both coordinates.
                        G.FillEllipse(BrushGray, Startpunkt - sp_Kreis / 2, Rahmen.Top + Rahmen.Height * 0.9F - KostenWert / Faktor_Achse * Hoehe - sp_Kreis / 2, sp_Kreis, sp_Kreis)
                        G.DrawEllipse(RedPen, Startpunkt - sp_Kreis / 2, Rahmen.Top + Rahmen.Height * 0.9F - KostenWert / Faktor_Achse * Hoehe - sp_Kreis / 2, sp_Kreis, sp_Kreis)
                        If GrafikOptionen.Check_WerteAnzeigen_Kraftst And G.MeasureString("X.XX", FontStandard).Width <= (2 * Z) Then
                            G.DrawString(Format(KostenWert, "0.00"), FontStandard, BrushBlack, Startpunkt - G.MeasureString("X.XX", FontStandard).Width / 2, Rahmen.Top + Rahmen.Height * 0.9 - KostenWert / Faktor_Achse * Hoehe - G.MeasureString("X", FontStandard).Height - 2)
                        End If
                    End If
                    ' The day.month label is drawn for every entry, with or without a cost point.
                    ' It starts half a column left of the point, so it lies under the bar. It is
                    ' skipped when the sample label is wider than 2 * Z.
                    If G.MeasureString("XX.XX.", FontStandard).Width <= (2 * Z) Then
                        G.DrawString(Format(MonatVerbr(i).Datum.Day, "00") & "." & Format(MonatVerbr(i).Datum.Month, "00") & ".", FontStandard, BrushBlack, Startpunkt - Z / 2, Rahmen.Top + Rahmen.Height * 0.91)
                    End If
                    Startpunkt += (2 * Z)
                Next i

                ' This second pass draws the connecting line. Startpunkt restarts at the first
                ' column centre, and each segment runs from column i - 1 to column i.
                Startpunkt = Rahmen.Left + sp_X + Z * 1.5
                If UBound(MonatVerbr) > 0 Then
                    For i = 1 To UBound(MonatVerbr)
                        ' A segment is drawn only when both neighbouring entries have litres and
                        ' known costs. A gap in the data therefore breaks the line.
                        If MonatVerbr(i).Liter > 0 And MonatVerbr(i - 1).Liter > 0 And MonatVerbr(i).Kosten > -1 And MonatVerbr(i - 1).Kosten > -1 Then
                            ' Both ends use the same conversion as the points: cost / (litres *
                            ' currency factor), scaled by Faktor_Achse and Hoehe.
                            G.DrawLine(RedPen, Startpunkt, Rahmen.Top + Rahmen.Height * 0.9F - MonatVerbr(i - 1).Kosten / (MonatVerbr(i - 1).Liter * Optionen.StdWaehrung.Faktor) / Faktor_Achse * Hoehe, Startpunkt + (2 * Z), Rahmen.Top + Rahmen.Height * 0.9F - MonatVerbr(i).Kosten / (MonatVerbr(i).Liter * Optionen.StdWaehrung.Faktor) / Faktor_Achse * Hoehe)
                        End If
                        Startpunkt += (2 * Z)
                    Next
                End If

                ' The average line and its label are drawn only when KostenMittel is above -1.
                If KostenMittel > -1 Then
                    RedPen.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                    ' The dash style is set only after all cost segments are drawn, so those
                    ' segments stay solid.
                    RedPen.DashStyle = Drawing2D.DashStyle.Dash
                    ' The dashed line is inset by 5 % of the width from the axis at one end and
                    ' from the right margin at the other.
                    G.DrawLine(RedPen, Rahmen.Left + sp_X + Rahmen.Width * 0.05F, Rahmen.Top + Rahmen.Height * 0.9F - KostenMittel / Faktor_Achse * Hoehe, Rahmen.Left + Rahmen.Width - sp_Y - (Rahmen.Width * 0.05F), Rahmen.Top + Rahmen.Height * 0.9F - KostenMittel / Faktor_Achse * Hoehe)

                    BrushGray.Color = Color.White
                    ' The label sits just below the line on a white box that hides points and
                    ' segments behind it. The box width comes from a sample string, so it does not
                    ' depend on the actual value.
                    G.FillRectangle(BrushGray, Rahmen.Left + Rahmen.Width * 0.62F, Rahmen.Top + Rahmen.Height * 0.9F - KostenMittel / Faktor_Achse * Hoehe + (G.MeasureString("X", FontStandard).Height * 0.3F), G.MeasureString("Mittelwert: X.XX XXX/l", FontStandard).Width, G.MeasureString("X", FontStandard).Height)
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            G.DrawString("Mittelwert: " & Format(KostenMittel, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", FontStandard, BrushBlack, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + Rahmen.Height * 0.9 - KostenMittel / Faktor_Achse * Hoehe + (G.MeasureString("X", FontStandard).Height * 0.3))
                        Case "English"
                            G.DrawString("Average: " & Format(KostenMittel, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", FontStandard, BrushBlack, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + Rahmen.Height * 0.9 - KostenMittel / Faktor_Achse * Hoehe + (G.MeasureString("X", FontStandard).Height * 0.3))
                        Case Else
                            G.DrawString("Mittelwert: " & Format(KostenMittel, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", FontStandard, BrushBlack, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + Rahmen.Height * 0.9 - KostenMittel / Faktor_Achse * Hoehe + (G.MeasureString("X", FontStandard).Height * 0.3))
                    End Select
                End If
            End If

        End If
        ' This releases every pen, font and brush created in this call, whether or not MonatVerbr
        ' was present.
        Stift.Dispose() : RedPen.Dispose() : FontKopf.Dispose() : FontStandard.Dispose() : FontFett.Dispose() : BrushBlack.Dispose() : BrushGray.Dispose()
    End Sub

End Class
