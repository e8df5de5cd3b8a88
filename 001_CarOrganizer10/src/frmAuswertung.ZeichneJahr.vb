' Draws yearly charts onto the picture box picGrafik in a 135 x 100 grid. Zeichne_Jahr_Kraftst
' reads the twelve monthly entries of JahrVerbr: bars in the upper half show fuel consumption, and
' dots joined by lines in the lower half show price per litre. Zeichne_Jahr_Gesamt adds up
' JahresUebersicht into a pie of four cost kinds with a legend. Both clear the box by setting its
' back colour and calling Refresh, draw through a Graphics from CreateGraphics, then dispose every
' pen, brush, font and the Graphics. Both convert amounts by dividing by
' Optionen.StdWaehrung.Faktor and pick German or English text, with German as the fallback.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places every entry in month order, and within a month in array order, in its own slot 2 *
    ''' SpaltenWidth wide. The bar and the price dot of one entry therefore share the same x, even
    ''' when an entry yields no bar or no dot.
    ''' </summary>
    Private Sub Zeichne_Jahr_Kraftst()

        Dim Werteanzahl As Integer = 0
        Dim j As Integer
        Dim yPos As Single
        Dim HMonat As Integer
        Dim KrVerbr_Mittel As Single
        Dim y As Single
        ' Full height in grid units of both plot areas; a value equal to the rounded axis maximum
        ' reaches 30 units above its baseline.
        Dim SaeulenHoehe As Single = 30
        Dim KrVerbr_Max_Rundung As Single
        Dim Kosten_Max_Rundung As Single
        Dim Kosten_Gesamt, Kosten_Mittel As Single
        Dim KrVerbr_Min, KrVerbr_Max As Single

        Dim hStiftRahmen_Saeulen As New Pen(Color.Black, 0.1)
        Dim hStiftRahmen_Punkte As New Pen(Color.Red, 0.5)
        Dim HFontUeberschr As New Font("Microsoft Sans Serif", 2, FontStyle.Bold)
        Dim FontNormal As New Font("Microsoft Sans Serif", 2)
        Dim hPinsel As New SolidBrush(Color.Black)
        Dim hPinselhintergrund As New SolidBrush(Color.Gray)

        Dim SpaltenWidth As Single
        ' X position of both vertical axes; tick labels are drawn to the left of it.
        Dim Abstand_Rand As Single = 11


        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund
        ' Refresh repaints the box right away, which erases any earlier chart before the new one
        ' is drawn on top.
        picGrafik.Refresh()

        Dim g As Graphics = picGrafik.CreateGraphics
        ' Maps the box onto a fixed 135 x 100 grid, so all coordinates below are in these units
        ' whatever the control size. The upper chart has its baseline at 45 and the lower one at
        ' 90, each SaeulenHoehe (30) units high.
        g.ScaleTransform(picGrafik.Width() / 135, picGrafik.Height() / 100)
        ' Baselines run from the axis to x 130; the vertical axes rise 35 units, 5 more than
        ' SaeulenHoehe, to y 10 and y 55.
        g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, 45, 130, 45)
        g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, 90, 130, 90)
        g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, 45, Abstand_Rand, 10)
        g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, 90, Abstand_Rand, 55)

        Select Case Optionen.Sprache
            Case "Deutsch"
                g.DrawString("Kraftstoffverbrauch", HFontUeberschr, hPinsel, Abstand_Rand, 5)
                g.DrawString("Kosten pro Liter", HFontUeberschr, hPinsel, Abstand_Rand, 50)
            Case "English"
                g.DrawString("Fuel consumption", HFontUeberschr, hPinsel, Abstand_Rand, 5)
                g.DrawString("Cost per Liter", HFontUeberschr, hPinsel, Abstand_Rand, 50)
            Case Else
                g.DrawString("Kraftstoffverbrauch", HFontUeberschr, hPinsel, Abstand_Rand, 5)
                g.DrawString("Kosten pro Liter", HFontUeberschr, hPinsel, Abstand_Rand, 50)
        End Select

        ' After a 270° turn, a point (px, py) lands on the page at (py, -px). So (-30, 1) falls at
        ' x 1, y 30 beside the upper axis, and (-70, 1) at y 70 beside the lower one, with the
        ' text reading upwards.
        g.RotateTransform(270)
        g.DrawString("l / 100km", FontNormal, hPinsel, -30, 1)
        g.DrawString(Optionen.StdWaehrung.Name & " / l", FontNormal, hPinsel, -70, 1)
        ' Undoes the turn so later coordinates are again plain grid units.
        g.RotateTransform(-270)

        'Anzahl der Einträge lesen----------------------------------------------------------
        For HMonat = 0 To 11
            ' A month without entries has Datum = Nothing; otherwise UBound + 1 is its entry
            ' count, e.g. 3 in January and 2 in March give 5.
            If IsNothing(JahrVerbr(HMonat).Datum) = False Then
                Werteanzahl += (UBound(JahrVerbr(HMonat).Datum) + 1)
            End If
        Next

        If Werteanzahl > 0 Then

            ' Each entry needs a bar plus an equal gap, and one leading gap is added, so n entries
            ' need 2n + 1 widths across the 119 units. Up to 10 entries keep 119 / 21 ≈ 5.67 so
            ' few bars don't grow wide; 20 entries give 119 / 41 ≈ 2.90.
            If Werteanzahl <= 10 Then
                SpaltenWidth = (130 - Abstand_Rand) / 21
            Else
                SpaltenWidth = (130 - Abstand_Rand) / (2 * Werteanzahl + 1)
            End If

            ' The code below relies on this call having set KrVerbr_Max for the consumption scale
            ' and Kosten_Mittel for the average line.
            Kraftstoffjahresverbrauch(JahrVerbr, Kosten_Gesamt, Kosten_Mittel, KrVerbr_Mittel, KrVerbr_Max, KrVerbr_Min)

            'Verschiedene Konstellationen---------------------------------------------------
            If KrVerbr_Max > 0 And KrVerbr_Max <= 5 Then
                KrVerbr_Max_Rundung = 5
                For y = 1 To 5
                    yPos = 45 - (SaeulenHoehe / 5) * y
                    g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, yPos, Abstand_Rand + 1, yPos)
                    ' Shifts the label left by the width of a sample string shaped like it, so it
                    ' ends at the axis, and centres it on the tick by half a text height.
                    g.DrawString(CStr(y), FontNormal, hPinsel, Abstand_Rand - g.MeasureString("X", FontNormal).Width, yPos - g.MeasureString("X", FontNormal).Height / 2)
                Next y
            ElseIf KrVerbr_Max > 5 And KrVerbr_Max <= 10 Then
                KrVerbr_Max_Rundung = 10
                For y = 1 To 4
                    yPos = 45 - (SaeulenHoehe / 10) * (y * 2.5)
                    g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, yPos, Abstand_Rand + 1, yPos)
                    g.DrawString(CStr(y * 2.5), FontNormal, hPinsel, Abstand_Rand - g.MeasureString("X.X", FontNormal).Width, yPos - g.MeasureString("X", FontNormal).Height / 2)
                Next y
            ElseIf KrVerbr_Max > 10 And KrVerbr_Max <= 15 Then
                KrVerbr_Max_Rundung = 15
                For y = 1 To 3
                    yPos = 45 - (SaeulenHoehe / 15) * (y * 5)
                    g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, yPos, Abstand_Rand + 1, yPos)
                    g.DrawString(CStr(y * 5), FontNormal, hPinsel, Abstand_Rand - g.MeasureString("XX", FontNormal).Width, yPos - g.MeasureString("X", FontNormal).Height / 2)
                Next y
            ElseIf KrVerbr_Max > 15 And KrVerbr_Max <= 20 Then
                KrVerbr_Max_Rundung = 20
                For y = 1 To 4
                    yPos = 45 - (SaeulenHoehe / 20) * (y * 5)
                    g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, yPos, Abstand_Rand + 1, yPos)
                    g.DrawString(CStr(y * 5), FontNormal, hPinsel, Abstand_Rand - g.MeasureString("XX", FontNormal).Width, yPos - g.MeasureString("X", FontNormal).Height / 2)
                Next y
            Else
                ' Above 20 the maximum itself is the axis top and no ticks are drawn; the highest
                ' bar then reaches the full 30 units.
                KrVerbr_Max_Rundung = KrVerbr_Max
            End If

            'Säulen zeichnen------------------------------------------------------------------
            If KrVerbr_Max > 0 Then

                Dim x As Single
                Dim KrVerbr As Single
                ' The first bar starts one SpaltenWidth right of the axis, which is the leading
                ' gap.
                x = Abstand_Rand + SpaltenWidth

                hPinselhintergrund.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr

                For HMonat = 0 To 11

                    If IsNothing(JahrVerbr(HMonat).Datum) = False Then
                        For j = 0 To UBound(JahrVerbr(HMonat).Datum)
                            'Miteinbeziehen des letzten KmStandes des Vormonats auf die erste Messung des Monats
                            If j = 0 Then
                                If HMonat > 0 Then
                                    If IsNothing(JahrVerbr(HMonat - 1).KmStand) = False Then
                                        ' Both readings and the litres must be positive and the
                                        ' odometer must have risen; otherwise the slot stays
                                        ' empty, which also avoids dividing by zero or a negative
                                        ' distance.
                                        If JahrVerbr(HMonat).KmStand(0) > 0 And JahrVerbr(HMonat).Liter(0) > 0 And JahrVerbr(HMonat - 1).KmStand(UBound(JahrVerbr(HMonat - 1).KmStand)) > 0 And JahrVerbr(HMonat).KmStand(0) > JahrVerbr(HMonat - 1).KmStand(UBound(JahrVerbr(HMonat - 1).KmStand)) Then
                                            KrVerbr = 100 * JahrVerbr(HMonat).Liter(0) / (JahrVerbr(HMonat).KmStand(0) - JahrVerbr(HMonat - 1).KmStand(UBound(JahrVerbr(HMonat - 1).KmStand)))

                                            ' Bar height is value / axis top * 30 and the top edge
                                            ' is 45 minus that; 7 on a 10 axis gives height 21
                                            ' with the top at y 24.
                                            g.FillRectangle(hPinselhintergrund, x, 45 - KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe, SpaltenWidth, KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe)
                                            g.DrawRectangle(hStiftRahmen_Saeulen, x, 45 - KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe, SpaltenWidth, KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe)
                                            ' A value is printed only when enabled and when a
                                            ' sample "X.XX" fits into bar plus gap, so labels of
                                            ' dense bars don't overlap.
                                            If GrafikOptionen.Check_WerteAnzeigen = True And g.MeasureString("X.XX", FontNormal).Width <= 2 * SpaltenWidth Then
                                                g.DrawString(Format(KrVerbr, "0.00"), FontNormal, hPinsel, x, 45 - KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe - g.MeasureString("X", FontNormal).Height)
                                            End If

                                        End If
                                    End If
                                End If
                            Else
                                ' Later entries use the previous reading of the same month, with
                                ' the same positivity and increase rules as the first entry.
                                If JahrVerbr(HMonat).KmStand(j) > 0 And JahrVerbr(HMonat).Liter(j) > 0 And JahrVerbr(HMonat).KmStand(j - 1) > 0 And JahrVerbr(HMonat).KmStand(j) > JahrVerbr(HMonat).KmStand(j - 1) Then
                                    KrVerbr = 100 * JahrVerbr(HMonat).Liter(j) / (JahrVerbr(HMonat).KmStand(j) - JahrVerbr(HMonat).KmStand(j - 1))

                                    g.FillRectangle(hPinselhintergrund, x, 45 - KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe, SpaltenWidth, KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe)
                                    g.DrawRectangle(hStiftRahmen_Saeulen, x, 45 - KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe, SpaltenWidth, KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe)
                                    If GrafikOptionen.Check_WerteAnzeigen = True And g.MeasureString("X.XX", FontNormal).Width <= 2 * SpaltenWidth Then
                                        g.DrawString(Format(KrVerbr, "0.00"), FontNormal, hPinsel, x, 45 - KrVerbr / KrVerbr_Max_Rundung * SaeulenHoehe - g.MeasureString("X", FontNormal).Height)
                                    End If
                                End If
                            End If
                            ' Advances even when no bar was drawn, so slot positions match the
                            ' price dots below.
                            x += 2 * SpaltenWidth

                        Next

                    End If

                Next

            End If

            'Preise pro Liter --------------------------------------------------------------


            KrVerbr_Max = 0
            ' KrVerbr_Max is reused here as the highest price per litre over all entries with
            ' litres, e.g. 60 paid for 40 l gives 1.5.
            For HMonat = 0 To 11
                If IsNothing(JahrVerbr(HMonat).Datum) = False Then
                    For j = 0 To UBound(JahrVerbr(HMonat).Datum)
                        If JahrVerbr(HMonat).Liter(j) > 0 Then
                            If JahrVerbr(HMonat).Kosten(j) / JahrVerbr(HMonat).Liter(j) > KrVerbr_Max Then
                                KrVerbr_Max = JahrVerbr(HMonat).Kosten(j) / JahrVerbr(HMonat).Liter(j)
                            End If
                        End If

                    Next
                End If
            Next
            ' Converts the highest price into the display currency, the same way each plotted
            ' price is converted below, so dots and scale agree.
            KrVerbr_Max /= Optionen.StdWaehrung.Faktor

            'Verschiedene Konstellationen---------------------------------------------------
            If KrVerbr_Max > 0 And KrVerbr_Max <= 1 Then
                Kosten_Max_Rundung = 1
                For y = 1 To 4
                    yPos = 90 - (SaeulenHoehe / 1) * y * 0.25
                    g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, yPos, Abstand_Rand + 1, yPos)
                    g.DrawString(CStr(y * 0.25), FontNormal, hPinsel, 10 - g.MeasureString("X.XX", FontNormal).Width, yPos - g.MeasureString("X", FontNormal).Height / 2)

                Next y
            ElseIf KrVerbr_Max > 1 And KrVerbr_Max <= 2 Then
                Kosten_Max_Rundung = 2
                For y = 1 To 4
                    yPos = 90 - (SaeulenHoehe / 2) * (y * 0.5)
                    g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, yPos, Abstand_Rand + 1, yPos)
                    g.DrawString(CStr(y * 0.5), FontNormal, hPinsel, Abstand_Rand - g.MeasureString("X.X", FontNormal).Width, yPos - g.MeasureString("X", FontNormal).Height / 2)
                Next y

            ElseIf KrVerbr_Max > 2 And KrVerbr_Max <= 3 Then
                Kosten_Max_Rundung = 3
                For y = 1 To 3
                    yPos = 90 - (SaeulenHoehe / 3) * y
                    g.DrawLine(hStiftRahmen_Saeulen, Abstand_Rand, yPos, Abstand_Rand + 1, yPos)
                    g.DrawString(CStr(y), FontNormal, hPinsel, Abstand_Rand - g.MeasureString("X", FontNormal).Width, yPos - g.MeasureString("X", FontNormal).Height / 2)
                Next y
            Else
                ' Above 3 the highest price itself is the top and no ticks are drawn.
                Kosten_Max_Rundung = KrVerbr_Max
            End If

            'Kosten pro Liter zeichnen---------------------------------------------------------------

            If KrVerbr_Max > 0 Then

                Dim Kosten_alteWert As Single
                Dim Kosten_neueWert As Single
                Dim x As Single

                hStiftRahmen_Punkte.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                hPinselhintergrund.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                ' Bars start at Abstand_Rand + SpaltenWidth and are SpaltenWidth wide, so 1.5
                ' widths puts each dot over the centre of its entry's bar.
                x = Abstand_Rand + SpaltenWidth * 1.5

                'Alle auslesen und als Punkte darstellen
                For HMonat = 0 To 11

                    If IsNothing(JahrVerbr(HMonat).Datum) = False Then
                        For j = 0 To UBound(JahrVerbr(HMonat).Datum)
                            ' Entries with Kosten of -1 or less, or without litres, get no dot but
                            ' still use up their slot.
                            If JahrVerbr(HMonat).Kosten(j) > -1 And JahrVerbr(HMonat).Liter(j) > 0 Then
                                Kosten_alteWert = JahrVerbr(HMonat).Kosten(j) / JahrVerbr(HMonat).Liter(j)
                                Kosten_alteWert /= Optionen.StdWaehrung.Faktor
                                ' Draws a circle one unit across, centred on x and on 90 - price /
                                ' axis top * 30.
                                g.FillEllipse(hPinselhintergrund, x - 0.5F, 90 - Kosten_alteWert / Kosten_Max_Rundung * SaeulenHoehe - 0.5F, 1, 1)
                                g.DrawEllipse(hStiftRahmen_Punkte, x - 0.5F, 90 - Kosten_alteWert / Kosten_Max_Rundung * SaeulenHoehe - 0.5F, 1, 1)

                                If GrafikOptionen.Check_WerteAnzeigen = True And g.MeasureString("X.XX", FontNormal).Width <= 2 * SpaltenWidth Then
                                    ' Centres the label over the dot by half its sample width and
                                    ' lifts it 2 units above the dot's text line.
                                    g.DrawString(Format(Kosten_alteWert, "0.00"), FontNormal, hPinsel, x - g.MeasureString("X.XX", FontNormal).Width / 2, 90 - Kosten_alteWert / Kosten_Max_Rundung * SaeulenHoehe - g.MeasureString("X", FontNormal).Height - 2)
                                End If

                            End If
                            x += 2 * SpaltenWidth
                        Next
                    End If
                Next

                'Alle wieder verbinden
                x = Abstand_Rand + SpaltenWidth * 1.5

                For HMonat = 0 To 11

                    If IsNothing(JahrVerbr(HMonat).Datum) = False Then
                        For j = 0 To UBound(JahrVerbr(HMonat).Datum)
                            If j = 0 Then
                                If HMonat > 0 Then
                                    ' A month's first entry is joined to the last entry of the
                                    ' directly preceding month only, so an empty month between
                                    ' them leaves a gap in the line.
                                    If IsNothing(JahrVerbr(HMonat - 1).Datum) = False Then
                                        ' Both ends need litres above 0 and Kosten above -1;
                                        ' otherwise no line is drawn for that pair.
                                        If JahrVerbr(HMonat - 1).Liter(UBound(JahrVerbr(HMonat - 1).Liter)) > 0 And JahrVerbr(HMonat).Liter(0) > 0 And JahrVerbr(HMonat - 1).Kosten(UBound(JahrVerbr(HMonat - 1).Kosten)) > -1 And JahrVerbr(HMonat).Kosten(0) > -1 Then
                                            Kosten_alteWert = JahrVerbr(HMonat - 1).Kosten(UBound(JahrVerbr(HMonat - 1).Kosten)) / JahrVerbr(HMonat - 1).Liter(UBound(JahrVerbr(HMonat - 1).Liter))
                                            Kosten_alteWert /= Optionen.StdWaehrung.Faktor
                                            Kosten_neueWert = JahrVerbr(HMonat).Kosten(0) / JahrVerbr(HMonat).Liter(0)
                                            Kosten_neueWert /= Optionen.StdWaehrung.Faktor
                                            g.DrawLine(hStiftRahmen_Punkte, x - 2 * SpaltenWidth, 90 - Kosten_alteWert / Kosten_Max_Rundung * SaeulenHoehe, x, 90 - Kosten_neueWert / Kosten_Max_Rundung * SaeulenHoehe)
                                        End If
                                    End If
                                End If

                            Else
                                ' Within a month each entry is joined to the one before it under
                                ' the same rules.
                                If JahrVerbr(HMonat).Liter(j) > 0 And JahrVerbr(HMonat).Liter(j - 1) > 0 And JahrVerbr(HMonat).Kosten(j) > -1 And JahrVerbr(HMonat).Kosten(j - 1) > -1 Then
                                    Kosten_alteWert = JahrVerbr(HMonat).Kosten(j - 1) / JahrVerbr(HMonat).Liter(j - 1)
                                    Kosten_alteWert /= Optionen.StdWaehrung.Faktor
                                    Kosten_neueWert = JahrVerbr(HMonat).Kosten(j) / JahrVerbr(HMonat).Liter(j)
                                    Kosten_neueWert /= Optionen.StdWaehrung.Faktor
                                    g.DrawLine(hStiftRahmen_Punkte, x - 2 * SpaltenWidth, 90 - Kosten_alteWert / Kosten_Max_Rundung * SaeulenHoehe, x, 90 - Kosten_neueWert / Kosten_Max_Rundung * SaeulenHoehe)
                                End If
                            End If
                            x += 2 * SpaltenWidth

                        Next
                    End If
                Next

                'Mittelwert eintragen-----------------------------------------------------------------
                If Kosten_Mittel > -1 Then
                    ' The dot pen is not used after this, so turning it into a thin dashed line
                    ' only affects the average line.
                    hStiftRahmen_Punkte.Width = 0.1
                    hStiftRahmen_Punkte.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                    hStiftRahmen_Punkte.DashStyle = Drawing2D.DashStyle.Dash
                    g.DrawLine(hStiftRahmen_Punkte, Abstand_Rand + 1, 90 - Kosten_Mittel / Kosten_Max_Rundung * SaeulenHoehe, 129, 90 - Kosten_Mittel / Kosten_Max_Rundung * SaeulenHoehe)

                    hPinselhintergrund.Color = GrafikOptionen.Farbe_Hintergrund
                    ' Blanks a background-coloured box sized by a sample label just below the
                    ' dashed line, so the average text stays readable over dots and lines.
                    g.FillRectangle(hPinselhintergrund, 90, 90 - Kosten_Mittel / Kosten_Max_Rundung * SaeulenHoehe + g.MeasureString("X", FontNormal).Height * 0.3F, g.MeasureString("Mittelwert: X.XX XXX/l", FontNormal).Width, g.MeasureString("X", FontNormal).Height)

                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            g.DrawString("Mittelwert: " & Format(Kosten_Mittel, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", FontNormal, hPinsel, 90, 90 - Kosten_Mittel / Kosten_Max_Rundung * SaeulenHoehe + g.MeasureString("X", FontNormal).Height * 0.3)
                        Case "English"
                            g.DrawString("Average: " & Format(Kosten_Mittel, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", FontNormal, hPinsel, 90, 90 - Kosten_Mittel / Kosten_Max_Rundung * SaeulenHoehe + g.MeasureString("X", FontNormal).Height * 0.3)
                        Case Else
                            g.DrawString("Mittelwert: " & Format(Kosten_Mittel, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", FontNormal, hPinsel, 90, 90 - Kosten_Mittel / Kosten_Max_Rundung * SaeulenHoehe + g.MeasureString("X", FontNormal).Height * 0.3)
                    End Select
                End If

            End If
        End If


        ' Releases the Graphics from CreateGraphics and every pen, brush and font made in this
        ' method.
        g.Dispose() : hStiftRahmen_Saeulen.Dispose() : hStiftRahmen_Punkte.Dispose() : HFontUeberschr.Dispose() : FontNormal.Dispose() : hPinsel.Dispose() : hPinselhintergrund.Dispose()
    End Sub

    ''' <summary>
    ''' Adds up fuel, service, fixed and other costs over all twelve months and draws them as a pie
    ''' in the left part of the grid with a four-row legend to its right. It stops after the title
    ''' when any month lacks a value or the year has no costs.
    ''' </summary>
    Private Sub Zeichne_Jahr_Gesamt()
        Dim SummeAusgaben(3) As Single
        Dim Summe As Single = 0
        Dim Winkel As Single = 0
        Dim Farbe(3) As Color
        Dim alpha As Single
        Dim Art As Integer
        Dim HMonat As Integer
        Dim FarbePinsel As New SolidBrush(Color.Black)
        Dim FarbePinsel_Gesamt As New SolidBrush(Color.Gray)
        Dim Rahmenstift_Saeule As New Pen(Color.Black, 0.1)
        Dim Rahmenstift_Punkte As New Pen(Color.Red, 0.5)
        Dim Font_NL As New Font("Microsoft Sans Serif", 2, FontStyle.Bold)
        Dim Font_Norm As New Font("Microsoft Sans Serif", 2)
        Dim x, y As Single
        Dim SizeF As SizeF

        'Figur zeichnen-----------------------------
        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund
        picGrafik.Refresh()
        Dim g As Graphics = picGrafik.CreateGraphics
        g.ScaleTransform(picGrafik.Width() / 135, picGrafik.Height() / 100)

        Select Case Optionen.Sprache
            Case "Deutsch"
                g.DrawString("Übersicht aller Ausgaben", Font_NL, FarbePinsel, 10, 5)
            Case "English"
                g.DrawString("Overview of all costs", Font_NL, FarbePinsel, 10, 5)
            Case Else
                g.DrawString("Übersicht aller Ausgaben", Font_NL, FarbePinsel, 10, 5)
        End Select

        Farbe(0) = GrafikOptionen.Farbe_Saeule_KraftstVerbr
        Farbe(1) = GrafikOptionen.Farbe_Saeule_Service
        Farbe(2) = GrafikOptionen.Farbe_Saeule_FixeKosten
        Farbe(3) = GrafikOptionen.Farbe_Saeule_Sonstiges

        'Übertrag von allen Ausgaben
        For HMonat = 0 To 11
            ' A month with -1 or less in any of its four sums ends the method, leaving only the
            ' title drawn.
            If JahresUebersicht(HMonat).SummeTanken > -1 And JahresUebersicht(HMonat).SummeService > -1 And JahresUebersicht(HMonat).SummeFixKosten > -1 And JahresUebersicht(HMonat).SummeSonstiges > -1 Then
                Summe += JahresUebersicht(HMonat).SummeTanken + JahresUebersicht(HMonat).SummeService + JahresUebersicht(HMonat).SummeFixKosten + JahresUebersicht(HMonat).SummeSonstiges
                SummeAusgaben(0) += JahresUebersicht(HMonat).SummeTanken
                SummeAusgaben(1) += JahresUebersicht(HMonat).SummeService
                SummeAusgaben(2) += JahresUebersicht(HMonat).SummeFixKosten
                SummeAusgaben(3) += JahresUebersicht(HMonat).SummeSonstiges
            Else
                ' Disposes everything before the early exit, since the cleanup at the end is
                ' skipped.
                g.Dispose() : Rahmenstift_Saeule.Dispose() : Rahmenstift_Punkte.Dispose() : Font_NL.Dispose() : Font_Norm.Dispose() : FarbePinsel.Dispose() : FarbePinsel_Gesamt.Dispose()
                Exit Sub
            End If
        Next

        ' Converts the four sums and the total into the display currency before shares and legend
        ' amounts are taken from them.
        SummeAusgaben(0) /= Optionen.StdWaehrung.Faktor
        SummeAusgaben(1) /= Optionen.StdWaehrung.Faktor
        SummeAusgaben(2) /= Optionen.StdWaehrung.Faktor
        SummeAusgaben(3) /= Optionen.StdWaehrung.Faktor
        Summe /= Optionen.StdWaehrung.Faktor
        ' A year without costs keeps just its title as well, as its shares would divide by zero.
        If Summe <= 0 Then g.Dispose() : Rahmenstift_Saeule.Dispose() : Rahmenstift_Punkte.Dispose() : Font_NL.Dispose() : Font_Norm.Dispose() : FarbePinsel.Dispose() : FarbePinsel_Gesamt.Dispose() : Exit Sub

        ' Each slice starts where the last one ended and sweeps its share of 360°. Sums of 600,
        ' 200, 100 and 100 give 216°, 72°, 36° and 36°, starting at 0°, which GDI+ places at three
        ' o'clock and measures clockwise.
        For Art = 0 To 3
            FarbePinsel_Gesamt.Color = Farbe(Art)
            alpha = Winkel + (SummeAusgaben(Art) / Summe) * 360
            ' The pie fills the 60 x 60 square at (10, 20), centred at (40, 50).
            g.FillPie(FarbePinsel_Gesamt, 10, 20, 60, 60, Winkel, alpha - Winkel)
            g.DrawPie(Rahmenstift_Saeule, 10, 20, 60, 60, Winkel, alpha - Winkel)
            Winkel = alpha
        Next

        'Legende erstellen-------------------------------------------------------------------------------------------------
        x = 75
        y = 20
        For Art = 0 To 3
            FarbePinsel_Gesamt.Color = Farbe(Art)
            g.FillRectangle(FarbePinsel_Gesamt, x, y, 10, 3.5F)
            g.DrawRectangle(Rahmenstift_Saeule, x, y, 10, 3.5F)
            Select Case Optionen.Sprache
                Case "Deutsch"
                    ' Kostenarten_De and Kostenarten_Eng are indexed by Art, in the same order as
                    ' the colours in Farbe.
                    g.DrawString(Kostenarten_De(Art), Font_Norm, FarbePinsel, x + 12, y)
                Case "English"
                    g.DrawString(Kostenarten_Eng(Art), Font_Norm, FarbePinsel, x + 12, y)
                Case Else
                    g.DrawString(Kostenarten_De(Art), Font_Norm, FarbePinsel, x + 12, y)
            End Select
            ' The share is rounded to a whole percent by format "0", so the four shown percentages
            ' need not add up to exactly 100.
            g.DrawString(Format(SummeAusgaben(Art), "0.00") & " " & Optionen.StdWaehrung.Name & " (" & Format(SummeAusgaben(Art) / Summe * 100, "0") & " %)", Font_Norm, FarbePinsel, x + 32, y)
            SizeF = g.MeasureString("X", Font_Norm)
            y = y + SizeF.Height * 2
        Next


        g.Dispose() : Rahmenstift_Saeule.Dispose() : Rahmenstift_Punkte.Dispose() : Font_NL.Dispose() : Font_Norm.Dispose() : FarbePinsel.Dispose() : FarbePinsel_Gesamt.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the chart again on every paint of the form, because output drawn through
    ''' CreateGraphics isn't kept by the control.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Zeichne_Diagramm()
    End Sub

End Class
