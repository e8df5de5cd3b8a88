' Prints one page of a yearly fuel analysis into the rectangle Rahmen. The upper half shows one
' bar per fill-up with its consumption in litres per 100 km. The lower half shows each fill-up's
' price per litre as a point; the points are joined by lines and crossed by a dashed average line.
' Data comes from the twelve slots of JahrVerbr, each holding parallel arrays Datum, KmStand,
' Liter and Kosten indexed by the same entry number. Titles and axes are always drawn, but the
' charts are drawn only when at least one entry exists. The bar pass, the point pass and the line
' pass walk slots and entries in the same order and advance by the same step, so a fill-up's bar,
' point and line ends share one horizontal slot.
Imports System.Drawing.Printing

Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only e.Graphics is used from the event arguments. Every position is a fraction of Rahmen, so
    ''' the layout scales with the printable area. Language, colours and value display come from
    ''' Optionen and GrafikOptionen, and the averages come from Kraftstoffjahresverbrauch.
    ''' </summary>
    Private Sub Drucken_Jahr_Kraftst(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Rahmen As System.Drawing.Rectangle)
        ' Height that stands for the full-scale value MaxBzWert in either chart, a quarter of the
        ' frame height; a value v is drawn v / MaxBzWert * Hoehe_Y tall.
        Dim Hoehe_Y As Single = Rahmen.Height * 0.25
        Dim RabstandLinks As Single = Rahmen.Width * 0.05
        Dim RabstandRechts As Single = Rahmen.Width * 0.05
        ' Width of one bar. Each entry takes two of these units, one for the bar and one for the
        ' gap, and the width is set once SummeWerte is known.
        Dim EinheitX As Single
        ' Used as the full width and height of each cost point marker, which is 2% of the frame
        ' height.
        Dim GrRadiusEllipse As Single = Rahmen.Height * 0.02
        Dim i As Integer
        Dim j As Integer
        Dim PosX As Single
        Dim Wert_Bz_KraftstVerbr As Single
        Dim Wert_Bz_KraftstKosten As Single
        ' Prices per litre at the two ends of one connecting segment in the cost chart.
        Dim Punkt1 As Single
        Dim Punkt2 As Single
        ' Value mapped to the full height Hoehe_Y. It is set first for the consumption axis and
        ' then reused for the cost axis.
        Dim MaxBzWert As Single
        Dim MaxWert_KraftstVerbr As Single
        Dim MaxWert_KraftstKosten As Single
        Dim Mittelwert_KraftstVerbr As Single
        Dim Mittelwert_KraftstKosten As Single
        ' Total number of entries over all twelve slots, which decides the bar width and whether
        ' anything is plotted.
        Dim SummeWerte As Integer = 0
        Dim PositionY As Single
        Dim PenAchsen As New Pen(Color.Black)
        Dim PenMittelwert As New Pen(Color.Red)
        Dim fontSchriftgroesseTitel As New Font("Arial", 14, FontStyle.Bold)
        Dim fontSchriftArialRegular12 As New Font("Arial", 12)
        Dim fontSchriftArialBold12 As New Font("Arial", 12, FontStyle.Bold)
        Dim SolidBrushSchriftfarbe As New SolidBrush(Color.Black)
        Dim SolidBrushSaeule As New SolidBrush(Color.Gray)
        Dim Grafik As System.Drawing.Graphics
        Grafik = e.Graphics

        'Ueberschrift
        Select Case Optionen.Sprache
            ' Optionen.Sprache picks the text, and any value other than Deutsch or English falls
            ' back to German. The second title sits at half height and heads the lower chart.
            Case "Deutsch"
                Grafik.DrawString("Kraftstoffverbrauch in l / 100 km", fontSchriftgroesseTitel, SolidBrushSchriftfarbe, Rahmen.Left + (Rahmen.Width) * 0.05, Rahmen.Top + (Rahmen.Height) * 0.05)
                Grafik.DrawString("Kosten pro Liter", fontSchriftgroesseTitel, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height) * 0.5)
            Case "English"
                Grafik.DrawString("Fuel consumption in ltr. / 100 km", fontSchriftgroesseTitel, SolidBrushSchriftfarbe, Rahmen.Left + (Rahmen.Width) * 0.05, Rahmen.Top + (Rahmen.Height) * 0.05)
                Grafik.DrawString("Cost per liter", fontSchriftgroesseTitel, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height) * 0.5)
            Case Else
                Grafik.DrawString("Kraftstoffverbrauch in l / 100 km", fontSchriftgroesseTitel, SolidBrushSchriftfarbe, Rahmen.Left + (Rahmen.Width) * 0.05, Rahmen.Top + (Rahmen.Height) * 0.05)
                Grafik.DrawString("Kosten pro Liter", fontSchriftgroesseTitel, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height) * 0.5)
        End Select

        'Achsen zeichnen
        Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height * 0.45F), Rahmen.Left + Rahmen.Width - RabstandRechts, Rahmen.Top + (Rahmen.Height * 0.45F))
        ' Together with the line above, this draws the two x axes: the consumption baseline at 45%
        ' and the cost baseline at 90% of the frame height. The y axes below reach up to 15% and
        ' 60%, a span of 30% of the frame, while the full scale Hoehe_Y is only 25%, so the
        ' tallest value stays below the axis top.
        Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height * 0.9F), Rahmen.Left + Rahmen.Width - RabstandRechts, Rahmen.Top + (Rahmen.Height * 0.9F))
        Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height * 0.45F), Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height * 0.15F))
        Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height * 0.9F), Rahmen.Left + RabstandLinks, Rahmen.Top + (Rahmen.Height * 0.6F))

        'Anzahl Eintraege ermitteln 1. Gesamtwert
        For i = 0 To 11 Step 1
            ' A slot with no Datum array holds no entries and adds nothing. UBound + 1 turns the
            ' last index into a count; for example, indexes 0 to 3 add 4.
            If Not IsNothing(JahrVerbr(i).Datum) Then
                SummeWerte += UBound(JahrVerbr(i).Datum) + 1
            End If
        Next

        ' With no entries, only titles and axes are printed. Otherwise Kraftstoffjahresverbrauch
        ' is called on JahrVerbr. The consumption maximum and both averages used below are set by
        ' no other statement in this method, while MaxWert_KraftstKosten is reset and recounted
        ' further down whatever that call left in it.
        If SummeWerte > 0 Then

            'Einheit X ermitteln
            If SummeWerte <= 10 Then '10 = max. Eintraege je Seite
                ' The plot width is split into 2n + 1 units: a leading gap, then a bar and a gap
                ' per entry. At least 10 entries are assumed, so a few entries do not give very
                ' wide bars. For example, a 1000-wide frame with 50 margins gives 900 / 21 ≈ 42.9
                ' per unit for up to 10 entries, and 900 / 41 ≈ 22.0 for 20 entries.
                EinheitX = (Rahmen.Width - RabstandRechts - RabstandLinks) / (2 * 10 + 1)
            Else
                EinheitX = (Rahmen.Width - RabstandRechts - RabstandLinks) / (2 * SummeWerte + 1)
            End If

            'Bezugswert bestimmen
            Kraftstoffjahresverbrauch(JahrVerbr, Wert_Bz_KraftstVerbr, Mittelwert_KraftstKosten, Mittelwert_KraftstVerbr, MaxWert_KraftstVerbr, MaxWert_KraftstKosten)

            'Achsenbeschriftung
            If MaxWert_KraftstVerbr > 0 And MaxWert_KraftstVerbr <= 5 Then
                ' The consumption maximum picks a rounded full scale of 5, 10, 15 or 20 with
                ' evenly spaced ticks. For example, a maximum of 7.3 falls in the second band, so
                ' MaxBzWert becomes 10 and the ticks read 2.5, 5, 7.5 and 10, with the 7.5 tick
                ' sitting 0.75 * Hoehe_Y above the baseline.
                MaxBzWert = 5
                For i = 1 To 5 Step 1
                    'Striche
                    PositionY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe_Y / 5 * i)
                    ' Draws a short tick 1% of the frame width long to the right of the y axis.
                    ' The label is right-aligned to the axis by subtracting the width of a
                    ' placeholder string as wide as the label's digits, and it is centred on the
                    ' tick by half a text height.
                    Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, PositionY, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.01F, PositionY)
                    'Beschriftung
                    Grafik.DrawString(i, fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks - Grafik.MeasureString("X", fontSchriftArialRegular12).Width, PositionY - (Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2))
                Next
            ElseIf MaxWert_KraftstVerbr > 5 And MaxWert_KraftstVerbr <= 10 Then
                MaxBzWert = 10
                For i = 1 To 4 Step 1
                    'Striche
                    PositionY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe_Y / 10 * (i * 2.5))
                    ' Tick i sits at i * 2.5 of 10, so i = 4 reaches the full Hoehe_Y. The
                    ' placeholder X.X sizes the offset for labels such as 7.5.
                    Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, PositionY, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.01F, PositionY)
                    'Beschriftung
                    Grafik.DrawString(i * 2.5, fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks - Grafik.MeasureString("X.X", fontSchriftArialRegular12).Width, PositionY - (Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2))
                Next
            ElseIf MaxWert_KraftstVerbr > 10 And MaxWert_KraftstVerbr <= 15 Then
                MaxBzWert = 15
                For i = 1 To 3 Step 1
                    'Striche
                    PositionY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe_Y / 15 * (i * 5))
                    ' Three ticks at 5, 10 and 15 against a full scale of 15.
                    Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, PositionY, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.01F, PositionY)
                    'Beschriftung
                    Grafik.DrawString(i * 5, fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks - Grafik.MeasureString("XX", fontSchriftArialRegular12).Width, PositionY - (Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2))
                Next
            ElseIf MaxWert_KraftstVerbr > 15 And MaxWert_KraftstVerbr <= 20 Then
                MaxBzWert = 20
                For i = 1 To 4 Step 1
                    'Striche
                    PositionY = Rahmen.Top + (Rahmen.Height * 0.45 - Hoehe_Y / 20 * (i * 5))
                    ' Four ticks at 5, 10, 15 and 20, with the same step as the 15 band but
                    ' against a full scale of 20.
                    Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, PositionY, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.01F, PositionY)
                    'Beschriftung
                    Grafik.DrawString(i * 5, fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks - Grafik.MeasureString("XX", fontSchriftArialRegular12).Width, PositionY - (Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2))
                Next
            Else
                ' Above 20, the maximum itself becomes the full scale and no ticks are drawn, so
                ' the tallest bar reaches exactly Hoehe_Y. A maximum of zero or below also lands
                ' here, but the plotting guard below then skips the bars.
                MaxBzWert = MaxWert_KraftstVerbr
            End If

            'Grafik
            If MaxWert_KraftstVerbr > 0 Then
                ' The first bar starts one unit right of the y axis, matching the leading gap
                ' counted in EinheitX.
                PosX = Rahmen.Left + RabstandLinks + EinheitX
                SolidBrushSaeule.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr

                ' PosX advances after every entry even when no bar is drawn. An entry without a
                ' valid value therefore leaves an empty slot, and later bars stay aligned with the
                ' cost points.
                For i = 0 To 11 Step 1
                    If Not IsNothing(JahrVerbr(i).Datum) Then

                        For j = 0 To UBound(JahrVerbr(i).Datum) Step 1
                            ' Consumption needs the distance since the previous reading. The first
                            ' entry of a slot takes that reading from the last KmStand of the slot
                            ' before. As a result, the first entry of slot 0 never gets a bar, and
                            ' neither does a first entry whose previous slot has no KmStand array.
                            If j = 0 Then
                                If i > 0 Then   'Ueber Monatsgrenzen
                                    If Not IsNothing(JahrVerbr(i - 1).KmStand) Then
                                        ' A bar is drawn only when both odometer readings and the
                                        ' litres are positive and the odometer has increased. The
                                        ' last condition also keeps the divisor below above zero.
                                        If JahrVerbr(i).KmStand(0) > 0 And JahrVerbr(i).Liter(0) > 0 And JahrVerbr(i - 1).KmStand(UBound(JahrVerbr(i - 1).KmStand)) > 0 And JahrVerbr(i).KmStand(0) > JahrVerbr(i - 1).KmStand(UBound(JahrVerbr(i - 1).KmStand)) Then
                                            ' Litres per 100 km over the distance driven since the
                                            ' previous reading; for example, 45 l after going from
                                            ' 50600 to 51200 km gives 100 * 45 / 600 = 7.5.
                                            Wert_Bz_KraftstVerbr = 100 * JahrVerbr(i).Liter(0) / (JahrVerbr(i).KmStand(0) - JahrVerbr(i - 1).KmStand(UBound(JahrVerbr(i - 1).KmStand)))

                                            'Balken zeichnen
                                            Grafik.FillRectangle(SolidBrushSaeule, PosX, Rahmen.Top + (Rahmen.Height * 0.45F - Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y), EinheitX, Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y)
                                            ' Outlines the filled bar. Its top is the 45% baseline
                                            ' minus the scaled height, so with MaxBzWert 10 a
                                            ' value of 7.5 rises 0.75 * Hoehe_Y.
                                            Grafik.DrawRectangle(PenAchsen, PosX, Rahmen.Top + (Rahmen.Height * 0.45F - Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y), EinheitX, Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y)

                                            'Beschriftung Balken
                                            If GrafikOptionen.Check_WerteAnzeigen And Grafik.MeasureString("X.XX", fontSchriftArialRegular12).Width <= 2 * EinheitX Then
                                                ' The value is printed one text height above the bar
                                                ' top. This happens only when the option is on and a
                                                ' four-character label fits within one bar plus its
                                                ' gap.
                                                Grafik.DrawString(Format(Wert_Bz_KraftstVerbr, "0.00"), fontSchriftArialRegular12, SolidBrushSchriftfarbe, PosX, Rahmen.Top + (Rahmen.Height * 0.45 - Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y) - Grafik.MeasureString("X", fontSchriftArialRegular12).Height)
                                            End If

                                        End If
                                    End If
                                End If
                            Else
                                ' Later entries in a slot compare with the previous entry of the
                                ' same slot. They use the same positive-value and
                                ' increasing-odometer checks as the slot-boundary case.
                                If JahrVerbr(i).KmStand(j) > 0 And JahrVerbr(i).Liter(j) > 0 And JahrVerbr(i).KmStand(j - 1) > 0 And JahrVerbr(i).KmStand(j) > JahrVerbr(i).KmStand(j - 1) Then
                                    Wert_Bz_KraftstVerbr = 100 * JahrVerbr(i).Liter(j) / (JahrVerbr(i).KmStand(j) - JahrVerbr(i).KmStand(j - 1))

                                    'Balken zeichnen
                                    Grafik.FillRectangle(SolidBrushSaeule, PosX, Rahmen.Top + (Rahmen.Height * 0.45F - Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y), EinheitX, Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y)
                                    Grafik.DrawRectangle(PenAchsen, PosX, Rahmen.Top + (Rahmen.Height * 0.45F - Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y), EinheitX, Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y)

                                    'Beschriftung Balken
                                    If GrafikOptionen.Check_WerteAnzeigen And Grafik.MeasureString("X.XX", fontSchriftArialRegular12).Width <= 2 * EinheitX Then
                                        Grafik.DrawString(Format(Wert_Bz_KraftstVerbr, "0.00"), fontSchriftArialRegular12, SolidBrushSchriftfarbe, PosX, Rahmen.Top + (Rahmen.Height * 0.45 - Wert_Bz_KraftstVerbr / MaxBzWert * Hoehe_Y) - Grafik.MeasureString("X", fontSchriftArialRegular12).Height)
                                    End If

                                End If
                            End If

                            ' Two units per entry: one for the bar and one for the gap.
                            PosX = PosX + 2 * EinheitX
                        Next
                    End If
                Next

                'Mittelwert
                If GrafikOptionen.Check_WerteAnzeigen And Grafik.MeasureString("X.XX", fontSchriftArialRegular12).Width > 2 * EinheitX Then
                    ' Reached only when values are switched on but the per-bar labels were left
                    ' out for lack of space, so the average is printed as text instead. A white
                    ' box is painted first so the text stays readable over the bars. Both sit at
                    ' 62% of the frame width, 2% of the frame height above the average's level on
                    ' the scale.
                    SolidBrushSaeule.Color = Color.White
                    Grafik.FillRectangle(SolidBrushSaeule, Rahmen.Left + Rahmen.Width * 0.62F, Rahmen.Top + (Rahmen.Height * 0.43F - Mittelwert_KraftstVerbr / MaxBzWert * Hoehe_Y) - Grafik.MeasureString("X", fontSchriftArialRegular12).Height * 0.75F, Grafik.MeasureString("Mittelwert: XX.XX l / 100 km", fontSchriftArialRegular12).Width, Grafik.MeasureString("X", fontSchriftArialRegular12).Height * 1.5F)
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            ' The German and fallback text differ from the English one only in the
                            ' leading word.
                            Grafik.DrawString("Mittelwert: " & Format(Mittelwert_KraftstVerbr, "0.00") & " l / 100 km", fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.43 - Mittelwert_KraftstVerbr / MaxBzWert * Hoehe_Y) - Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2)
                        Case "English"
                            Grafik.DrawString("Average: " & Format(Mittelwert_KraftstVerbr, "0.00") & " l / 100 km", fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.43 - Mittelwert_KraftstVerbr / MaxBzWert * Hoehe_Y) - Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2)
                        Case Else
                            Grafik.DrawString("Mittelwert: " & Format(Mittelwert_KraftstVerbr, "0.00") & " l / 100 km", fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.43 - Mittelwert_KraftstVerbr / MaxBzWert * Hoehe_Y) - Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2)
                    End Select
                End If
            End If

            '-------------------Kosten-----------------------
            MaxWert_KraftstKosten = 0
            ' After the reset to zero, the cost maximum is recounted here as the highest Kosten /
            ' Liter over all entries with positive litres. Entries with zero litres are skipped,
            ' which avoids dividing by zero.
            For i = 0 To 11 Step 1
                If Not IsNothing(JahrVerbr(i).Datum) Then
                    For j = 0 To UBound(JahrVerbr(i).Datum) Step 1
                        If JahrVerbr(i).Liter(j) > 0 Then
                            If JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j) > MaxWert_KraftstKosten Then
                                MaxWert_KraftstKosten = JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j)
                            End If
                        End If
                    Next
                End If
            Next
            ' Converted with the selected currency's factor so the scale matches the displayed
            ' currency. Every plotted price below is divided the same way.
            MaxWert_KraftstKosten /= Optionen.StdWaehrung.Faktor

            'Achsenbeschriftung
            If MaxWert_KraftstKosten > 0 And MaxWert_KraftstKosten <= 1 Then
                ' Full-scale bands of 1, 2 or 3 for the price per litre. For example, a converted
                ' maximum of 1.65 selects MaxBzWert 2, with ticks at 0.5, 1, 1.5 and 2.
                MaxBzWert = 1
                For i = 1 To 4 Step 1
                    'Striche
                    PositionY = Rahmen.Top + (Rahmen.Height * 0.9 - Hoehe_Y / 1 * i * 0.25)
                    ' Ticks step by a quarter of the full scale, and the label offset is sized for
                    ' two decimals.
                    Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, PositionY, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.01F, PositionY)
                    'Beschriftung
                    Grafik.DrawString(i * 0.25, fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks - Grafik.MeasureString("X.XX", fontSchriftArialRegular12).Width, PositionY - (Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2))
                Next
            ElseIf MaxWert_KraftstKosten > 1 And MaxWert_KraftstKosten <= 2 Then
                MaxBzWert = 2
                For i = 1 To 4 Step 1
                    'Striche
                    PositionY = Rahmen.Top + (Rahmen.Height * 0.9 - Hoehe_Y / 2 * (i * 0.5))
                    Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, PositionY, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.01F, PositionY)
                    'Beschriftung
                    Grafik.DrawString(i * 0.5, fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks - Grafik.MeasureString("X.X", fontSchriftArialRegular12).Width, PositionY - (Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2))
                Next
            ElseIf MaxWert_KraftstKosten > 2 And MaxWert_KraftstKosten <= 3 Then
                MaxBzWert = 3
                For i = 1 To 3 Step 1
                    'Striche
                    PositionY = Rahmen.Top + (Rahmen.Height * 0.9 - Hoehe_Y / 3 * i)
                    Grafik.DrawLine(PenAchsen, Rahmen.Left + RabstandLinks, PositionY, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.01F, PositionY)
                    'Beschriftung
                    Grafik.DrawString(i, fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + RabstandLinks - Grafik.MeasureString("X", fontSchriftArialRegular12).Width, PositionY - (Grafik.MeasureString("X", fontSchriftArialRegular12).Height / 2))
                Next
            Else
                ' Above 3, the maximum itself is the full scale, and no ticks are drawn.
                MaxBzWert = MaxWert_KraftstKosten
            End If

            'Grafik
            If MaxWert_KraftstKosten > 0 Then
                ' Points and lines share the configured line colour. The pen is recoloured and
                ' dashed later for the average line.
                PenMittelwert.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                SolidBrushSaeule.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                ' The 1.5-unit offset puts each point at the horizontal centre of the matching
                ' consumption bar, which starts one unit in and is one unit wide.
                PosX = Rahmen.Left + RabstandLinks + EinheitX * 1.5 'erster Balken um die Halblinie nach rechts verschoben

                For i = 0 To 11 Step 1
                    If Not IsNothing(JahrVerbr(i).Datum) Then
                        For j = 0 To UBound(JahrVerbr(i).Datum) Step 1
                            ' Kosten values of -1 or lower count as absent, but a cost of zero is
                            ' still plotted. The positive-litres check keeps the division valid.
                            If JahrVerbr(i).Kosten(j) > -1 And JahrVerbr(i).Liter(j) > 0 Then
                                Wert_Bz_KraftstKosten = JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j)
                                ' For example, Kosten 72.6 for 44 l gives 1.65 before dividing by
                                ' the currency factor.
                                Wert_Bz_KraftstKosten /= Optionen.StdWaehrung.Faktor

                                'Ellipse zeichnen
                                Grafik.FillEllipse(SolidBrushSaeule, PosX - (GrRadiusEllipse / 2), Rahmen.Top + (Rahmen.Height * 0.9F - Wert_Bz_KraftstKosten / MaxBzWert * Hoehe_Y) - GrRadiusEllipse / 2, GrRadiusEllipse, GrRadiusEllipse)
                                ' The marker is centred on PosX and on the scaled height above the
                                ' 90% baseline, and its outline uses the line pen.
                                Grafik.DrawEllipse(PenMittelwert, PosX - (GrRadiusEllipse / 2), Rahmen.Top + (Rahmen.Height * 0.9F - Wert_Bz_KraftstKosten / MaxBzWert * Hoehe_Y) - GrRadiusEllipse / 2, GrRadiusEllipse, GrRadiusEllipse)

                                'Punktabweichung
                                If GrafikOptionen.Check_WerteAnzeigen And Grafik.MeasureString("X.XX", fontSchriftArialRegular12).Width <= 2 * EinheitX Then
                                    ' The label is centred over the point and raised by one text
                                    ' height plus 2. It uses the same fit test as the bar labels.
                                    Grafik.DrawString(Format(Wert_Bz_KraftstKosten, "0.00"), fontSchriftArialRegular12, SolidBrushSchriftfarbe, PosX - (Grafik.MeasureString("X.XX", fontSchriftArialRegular12).Width / 2), Rahmen.Top + (Rahmen.Height * 0.9 - Wert_Bz_KraftstKosten / MaxBzWert * Hoehe_Y) - Grafik.MeasureString("X", fontSchriftArialRegular12).Height - 2)
                                End If

                            End If
                            ' PosX advances for every entry, plotted or not, which keeps the
                            ' points in the same slots as the bars.
                            PosX = PosX + 2 * EinheitX
                        Next
                    End If
                Next

                'Linien verbinden
                PosX = Rahmen.Left + RabstandLinks + EinheitX * 1.5 'erster Balken um die Halblinie nach rechts verschoben
                ' A second pass draws the segments after all points exist. Each segment runs from
                ' the previous slot at PosX - 2 * EinheitX to the current one.
                For i = 0 To 11 Step 1
                    If Not IsNothing(JahrVerbr(i).Datum) Then
                        For j = 0 To UBound(JahrVerbr(i).Datum) Step 1
                            ' The first entry of a slot connects back to the last entry of the
                            ' previous slot. Slot 0's first entry and the first entry after an
                            ' empty slot get no incoming line.
                            If j = 0 Then
                                If i > 0 Then
                                    If Not IsNothing(JahrVerbr(i - 1).Datum) Then
                                        ' Both ends need positive litres and a cost above -1, the
                                        ' same test used for drawing points, so a line never ends
                                        ' where no point was drawn. Reading the last Liter and
                                        ' Kosten by their own UBound relies on these arrays having
                                        ' the same last index as Datum.
                                        If JahrVerbr(i - 1).Liter(UBound(JahrVerbr(i - 1).Liter)) > 0 And JahrVerbr(i).Liter(0) > 0 And JahrVerbr(i - 1).Kosten(UBound(JahrVerbr(i - 1).Kosten)) > -1 And JahrVerbr(i).Kosten(0) > -1 Then
                                            Punkt1 = JahrVerbr(i - 1).Kosten(UBound(JahrVerbr(i - 1).Kosten)) / JahrVerbr(i - 1).Liter(UBound(JahrVerbr(i - 1).Liter))
                                            Punkt1 /= Optionen.StdWaehrung.Faktor
                                            Punkt2 = JahrVerbr(i).Kosten(0) / JahrVerbr(i).Liter(0)
                                            Punkt2 /= Optionen.StdWaehrung.Faktor
                                            Grafik.DrawLine(PenMittelwert, PosX - 2 * EinheitX, Rahmen.Top + (Rahmen.Height * 0.9F - Punkt1 / MaxBzWert * Hoehe_Y), PosX, Rahmen.Top + (Rahmen.Height * 0.9F - Punkt2 / MaxBzWert * Hoehe_Y))
                                        End If
                                    End If
                                End If
                            Else
                                ' Within a slot, the segment joins entry j - 1 and entry j under
                                ' the same checks.
                                If JahrVerbr(i).Liter(j) > 0 And JahrVerbr(i).Liter(j - 1) > 0 And JahrVerbr(i).Kosten(j) > -1 And JahrVerbr(i).Kosten(j - 1) > -1 Then
                                    Punkt1 = JahrVerbr(i).Kosten(j - 1) / JahrVerbr(i).Liter(j - 1)
                                    Punkt1 /= Optionen.StdWaehrung.Faktor
                                    Punkt2 = JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j)
                                    Punkt2 /= Optionen.StdWaehrung.Faktor
                                    Grafik.DrawLine(PenMittelwert, PosX - 2 * EinheitX, Rahmen.Top + (Rahmen.Height * 0.9F - Punkt1 / MaxBzWert * Hoehe_Y), PosX, Rahmen.Top + (Rahmen.Height * 0.9F - Punkt2 / MaxBzWert * Hoehe_Y))
                                End If
                            End If

                            ' The step matches the point pass, so segment ends land on the drawn
                            ' points.
                            PosX = PosX + 2 * EinheitX
                        Next
                    End If
                Next

                'Mittelwert
                If Mittelwert_KraftstKosten > -1 Then
                    ' The average line is drawn unless Mittelwert_KraftstKosten is -1 or lower. It
                    ' is dashed and spans the plot area minus 5% of the frame width at each end.
                    PenMittelwert.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                    PenMittelwert.DashStyle = Drawing2D.DashStyle.Dash
                    Grafik.DrawLine(PenMittelwert, Rahmen.Left + RabstandLinks + Rahmen.Width * 0.05F, Rahmen.Top + (Rahmen.Height * 0.9F - Mittelwert_KraftstKosten / MaxBzWert * Hoehe_Y), Rahmen.Left + Rahmen.Width - RabstandRechts - Rahmen.Width * 0.05F, Rahmen.Top + (Rahmen.Height * 0.9F - Mittelwert_KraftstKosten / MaxBzWert * Hoehe_Y))
                    ' The white box and its label start 30% of a text height below the average
                    ' line, so the line stays visible above the text.
                    SolidBrushSaeule.Color = Color.White
                    Grafik.FillRectangle(SolidBrushSaeule, Rahmen.Left + Rahmen.Width * 0.62F, Rahmen.Top + (Rahmen.Height * 0.9F - Mittelwert_KraftstKosten / MaxBzWert * Hoehe_Y) + Grafik.MeasureString("X", fontSchriftArialRegular12).Height * 0.3F, Grafik.MeasureString("Mittelwert: X.XX XXX/l", fontSchriftArialRegular12).Width, Grafik.MeasureString("X", fontSchriftArialRegular12).Height)
                    ' The currency name from Optionen.StdWaehrung follows the value.
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            Grafik.DrawString("Mittelwert: " & Format(Mittelwert_KraftstKosten, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.9 - Mittelwert_KraftstKosten / MaxBzWert * Hoehe_Y) + Grafik.MeasureString("X", fontSchriftArialRegular12).Height * 0.3)
                        Case "English"
                            Grafik.DrawString("Average: " & Format(Mittelwert_KraftstKosten, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.9 - Mittelwert_KraftstKosten / MaxBzWert * Hoehe_Y) + Grafik.MeasureString("X", fontSchriftArialRegular12).Height * 0.3)
                        Case Else
                            Grafik.DrawString("Mittelwert: " & Format(Mittelwert_KraftstKosten, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", fontSchriftArialRegular12, SolidBrushSchriftfarbe, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.9 - Mittelwert_KraftstKosten / MaxBzWert * Hoehe_Y) + Grafik.MeasureString("X", fontSchriftArialRegular12).Height * 0.3)
                    End Select

                End If
            End If
        End If
        ' Pens, fonts and brushes are created on every call and released here. The path where
        ' SummeWerte is 0 also reaches this line.
        PenAchsen.Dispose() : PenMittelwert.Dispose() : fontSchriftgroesseTitel.Dispose() : fontSchriftArialRegular12.Dispose() : fontSchriftArialBold12.Dispose() : SolidBrushSchriftfarbe.Dispose() : SolidBrushSaeule.Dispose()
    End Sub

End Class
