' Draws a two-part monthly fuel chart straight onto the picGrafik picture box, using a scaled 135
' by 100 grid. The upper part shows consumption bars in l/100km above the baseline at y 45. The
' lower part shows cost-per-litre points joined by lines above the baseline at y 90.
' Zeichne_Monat_Kraftst reads the MonatVerbr entries, calls Kraftstoffmonatsverbrauch for the
' consumption peak and average cost, and looks back into JahrVerbr for the odometer reading the
' first bar needs. The drawing goes through CreateGraphics, so it is not kept when the box
' repaints and must be called again to reappear.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region " Vom Designer generierter Code "

#End Region

    ''' <summary>
    ''' Both charts share one column layout: each MonatVerbr entry gets a slot two column widths
    ''' wide, a bar or point plus a gap, so the consumption bar and the cost point for the same
    ''' entry line up vertically.
    ''' </summary>
    Private Sub Zeichne_Monat_Kraftst()
        Dim int_Index As Integer
        Dim sng_y_Origin, sng_DurchSchnVerbr, sng_x_Saeule As Single
        ' Each chart is 30 units tall. The bars rise from 45 towards 15, and the cost chart uses
        ' sng_Einheit_y * 3 = 90 as its baseline.
        Dim sng_Einheit_y As Single = 30 'Gesamteinheit der y-Achse
        ' Also the x of both y-axes; plotting ends at x 130, so 119 units of width are left for
        ' the columns.
        Dim sng_PosX_Saeulen As Single = 11 'Position der 1. Saeule
        Dim sng_y_Wert As Single
        Dim sng_y_Ymax As Single
        Dim pnAchse As New Pen(Color.Black, 0.1) 'Stift Achse
        Dim pnSaeule As New Pen(Color.Red, 0.5) 'Stift Saeule
        Dim frFettSchrift As New Font("Microsoft Sans Serif", 2, FontStyle.Bold)
        Dim frSchrift As New Font("Microsoft Sans Serif", 2)
        Dim bsSchwarz As New SolidBrush(Color.Black)  'Schwarzer Pinsel
        Dim sng_wSaeule As Single     'Breite der Saeule
        Dim sng_Strich As Single
        ' One brush reused for bars, cost points and the label mask; its colour is reassigned
        ' before each use.
        Dim bsGrauTransp As New SolidBrush(Color.Gray)
        Dim sng_MinVerbr As Single
        Dim sng_Mittel_Kraftst As Single
        Dim sng_GesamtKost As Single
        Dim objGraphic As Graphics

        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund_Kraftst
        ' Refresh repaints the box with the new background, wiping any earlier chart before the
        ' new drawing starts.
        picGrafik.Refresh()

        objGraphic = picGrafik.CreateGraphics
        ' Maps the fixed 135 x 100 grid onto the picture box's current size, so every coordinate
        ' and font size below is in these units.
        objGraphic.ScaleTransform(CType(picGrafik.Width / 135, Single), CType(picGrafik.Height / 100, Single))

        'Zeichne Achsen
        objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, 45, 130, 45)
        ' Baselines sit at y 45 and 90, and the vertical axes reach up to y 10 and 55; the gap
        ' between the two charts holds the lower title at y 50.
        objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, 90, 130, 90)
        objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, 45, sng_PosX_Saeulen, 10)
        objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, 90, sng_PosX_Saeulen, 55)

        'Zeichne Ueberschrift
        Select Case Optionen.Sprache
            ' Any language other than English falls back to the German titles.
            Case "Deutsch"
                objGraphic.DrawString("Kraftstoffverbrauch", frFettSchrift, bsSchwarz, sng_PosX_Saeulen, 5)
                objGraphic.DrawString("Kosten pro Liter", frFettSchrift, bsSchwarz, sng_PosX_Saeulen, 50)
            Case "English"
                objGraphic.DrawString("Fuel consumption", frFettSchrift, bsSchwarz, sng_PosX_Saeulen, 5)
                objGraphic.DrawString("Cost per Liter", frFettSchrift, bsSchwarz, sng_PosX_Saeulen, 50)
            Case Else
                objGraphic.DrawString("Kraftstoffverbrauch", frFettSchrift, bsSchwarz, sng_PosX_Saeulen, 5)
                objGraphic.DrawString("Kosten pro Liter", frFettSchrift, bsSchwarz, sng_PosX_Saeulen, 50)
        End Select

        'Zeichne Achseneinheiten
        objGraphic.RotateTransform(270)
        ' After the 270 degree rotation a point (x, y) lands at (y, -x), so (-30, 1) is drawn at
        ' (1, 30) and (-70, 1) at (1, 70), reading bottom to top beside each axis.
        objGraphic.DrawString("l / 100km", frSchrift, bsSchwarz, -30, 1)
        objGraphic.DrawString(Optionen.StdWaehrung.Name & " / l", frSchrift, bsSchwarz, -70, 1)
        ' Undoes the rotation so that only the scale transform applies again.
        objGraphic.RotateTransform(-270)

        'Zeichne Balken Kraftstoffverbrauch
        If Not IsNothing(MonatVerbr) Then
            ' Up to ten entries keep a fixed width of 119 / 21 ≈ 5.67 units. With more, the width
            ' shrinks to fit, e.g. 15 entries give 119 / 31 ≈ 3.84.
            If UBound(MonatVerbr) <= 9 Then
                sng_wSaeule = (130 - sng_PosX_Saeulen) / 21
            Else
                sng_wSaeule = (130 - sng_PosX_Saeulen) / (2 * (UBound(MonatVerbr) + 1) + 1)
            End If

            'Kraftstoffverbrauch
            Kraftstoffmonatsverbrauch(MonatVerbr, sng_GesamtKost, sng_Mittel_Kraftst, sng_DurchSchnVerbr, sng_y_Wert, sng_MinVerbr)

            'Zeichne y-Achsen Einheiten
            If sng_y_Wert > 0 And sng_y_Wert <= 5 Then
                ' sng_Y_Wert, as left after the Kraftstoffmonatsverbrauch call, picks the top of
                ' the consumption scale: 5, 10, 15 or 20. A peak of 7.3 gives Ymax 10, with ticks
                ' at 2.5, 5, 7.5 and 10, each 7.5 units apart.
                sng_y_Ymax = 5
                For int_Index = 1 To 5
                    sng_y_Origin = 45 - (sng_Einheit_y / 5) * int_Index
                    objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, sng_y_Origin, sng_PosX_Saeulen + 1, sng_y_Origin)
                    ' Labels are pushed left by the width of a sample string of the expected
                    ' length and centred on the tick by half a line height.
                    objGraphic.DrawString(CType(int_Index, String), frSchrift, bsSchwarz, sng_PosX_Saeulen - objGraphic.MeasureString("X", frSchrift).Width, sng_y_Origin - objGraphic.MeasureString("X", frSchrift).Height / 2)
                Next
            ElseIf sng_y_Wert > 5 And sng_y_Wert <= 10 Then
                sng_y_Ymax = 10
                For int_Index = 1 To 4
                    sng_y_Origin = 45 - (sng_Einheit_y / 10) * (int_Index * 2.5)
                    objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, sng_y_Origin, sng_PosX_Saeulen + 1, sng_y_Origin)
                    objGraphic.DrawString(CType(int_Index * 2.5, String), frSchrift, bsSchwarz, sng_PosX_Saeulen - objGraphic.MeasureString("X.X", frSchrift).Width, sng_y_Origin - objGraphic.MeasureString("X", frSchrift).Height / 2)
                Next
            ElseIf sng_y_Wert > 10 And sng_y_Wert <= 15 Then
                sng_y_Ymax = 15
                For int_Index = 1 To 3
                    sng_y_Origin = 45 - (sng_Einheit_y / 15) * (int_Index * 5)
                    objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, sng_y_Origin, sng_PosX_Saeulen + 1, sng_y_Origin)
                    objGraphic.DrawString(CType(int_Index * 5, String), frSchrift, bsSchwarz, sng_PosX_Saeulen - objGraphic.MeasureString("XX", frSchrift).Width, sng_y_Origin - objGraphic.MeasureString("X", frSchrift).Height / 2)
                Next
            ElseIf sng_y_Wert > 15 And sng_y_Wert <= 20 Then
                sng_y_Ymax = 20
                For int_Index = 1 To 4
                    sng_y_Origin = 45 - (sng_Einheit_y / 20) * (int_Index * 5)
                    objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, sng_y_Origin, sng_PosX_Saeulen + 1, sng_y_Origin)
                    objGraphic.DrawString(CType(int_Index * 5, String), frSchrift, bsSchwarz, sng_PosX_Saeulen - objGraphic.MeasureString("XX", frSchrift).Width, sng_y_Origin - objGraphic.MeasureString("X", frSchrift).Height / 2)
                Next
            Else
                ' Above 20, or at zero and below, the peak itself becomes the scale top and no
                ' ticks are drawn.
                sng_y_Ymax = sng_y_Wert
            End If

            ' With no positive peak no bars are drawn, which also keeps the divisions by
            ' sng_y_Ymax from dividing by zero.
            If sng_y_Wert > 0 Then
                ' The first column starts one width to the right of the axis.
                sng_x_Saeule = sng_PosX_Saeulen + sng_wSaeule

                bsGrauTransp.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr
                'Zeichne Balken
                If mdlDateiInOut.Datum.Month > 1 Then
                    For int_Index = mdlDateiInOut.Datum.Month - 2 To 0 Step -1
                        If Not IsNothing(JahrVerbr(int_Index).KmStand) Then
                            If (MonatVerbr(0).KmStand > 0 And MonatVerbr(0).Liter > 0 And JahrVerbr(int_Index).KmStand(UBound(JahrVerbr(int_Index).KmStand)) > 0 And MonatVerbr(0).KmStand > JahrVerbr(int_Index).KmStand(UBound(JahrVerbr(int_Index).KmStand))) Then
                                ' Example: 45 litres over 12600 - 12000 = 600 km gives 7.5
                                ' l/100km. With Ymax 10 the bar is 7.5 / 10 * 30 = 22.5 units
                                ' tall, spanning y 22.5 to 45.
                                sng_Strich = (100 * MonatVerbr(0).Liter) / (MonatVerbr(0).KmStand - JahrVerbr(int_Index).KmStand(UBound(JahrVerbr(int_Index).KmStand)))
                                objGraphic.FillRectangle(bsGrauTransp, sng_x_Saeule, 45 - (sng_Strich / sng_y_Ymax * sng_Einheit_y), sng_wSaeule, sng_Strich / sng_y_Ymax * sng_Einheit_y)
                                objGraphic.DrawRectangle(pnAchse, sng_x_Saeule, 45 - (sng_Strich / sng_y_Ymax * sng_Einheit_y), sng_wSaeule, sng_Strich / sng_y_Ymax * sng_Einheit_y)

                                ' The value is written above the bar only when this is enabled and
                                ' a four-character number fits within two column widths.
                                If GrafikOptionen.Check_WerteAnzeigen_Kraftst = True And objGraphic.MeasureString("X.XX", frSchrift).Width <= 2 * sng_wSaeule Then objGraphic.DrawString(Format(sng_Strich, "0.00"), frSchrift, bsSchwarz, sng_x_Saeule, 45 - (sng_Strich / sng_y_Ymax * sng_Einheit_y) - objGraphic.MeasureString("X", frSchrift).Height)
                            End If
                            ' Stops at the nearest month with readings even when the check above
                            ' failed, so older months are not tried.
                            Exit For
                        End If
                    Next
                End If

                ' Moves past the first slot whether or not its bar was drawn, so each later bar
                ' stays in its own entry's column.
                sng_x_Saeule += 2 * sng_wSaeule
                If UBound(MonatVerbr) > 0 Then
                    For int_Index = 1 To UBound(MonatVerbr)
                        ' Later entries measure distance from the previous entry's odometer. An
                        ' entry without litres, or without a rise in km, leaves an empty slot.
                        If (MonatVerbr(int_Index).KmStand > 0 And MonatVerbr(int_Index).Liter > 0 And MonatVerbr(int_Index - 1).KmStand > 0 And MonatVerbr(int_Index).KmStand > MonatVerbr(int_Index - 1).KmStand) Then
                            sng_Strich = (100 * MonatVerbr(int_Index).Liter) / (MonatVerbr(int_Index).KmStand - MonatVerbr(int_Index - 1).KmStand)
                            objGraphic.FillRectangle(bsGrauTransp, sng_x_Saeule, 45 - (sng_Strich / sng_y_Ymax * sng_Einheit_y), sng_wSaeule, sng_Strich / sng_y_Ymax * sng_Einheit_y)
                            objGraphic.DrawRectangle(pnAchse, sng_x_Saeule, 45 - (sng_Strich / sng_y_Ymax * sng_Einheit_y), sng_wSaeule, sng_Strich / sng_y_Ymax * sng_Einheit_y)

                            If GrafikOptionen.Check_WerteAnzeigen_Kraftst = True And objGraphic.MeasureString("X.XX", frSchrift).Width <= 2 * sng_wSaeule Then objGraphic.DrawString(Format(sng_Strich, "0.00"), frSchrift, bsSchwarz, sng_x_Saeule, 45 - (sng_Strich / sng_y_Ymax * sng_Einheit_y) - objGraphic.MeasureString("X", frSchrift).Height)
                        End If
                        sng_x_Saeule += 2 * sng_wSaeule
                    Next
                End If
            End If

            'Kosten pro Liter Kraftstoff
            sng_y_Wert = 0
            ' The cost scale uses the highest cost per litre among entries with litres, divided by
            ' the currency Faktor. If no entry has litres the value stays 0 and the whole cost
            ' chart is skipped.
            For int_Index = 0 To UBound(MonatVerbr)
                If MonatVerbr(int_Index).Liter > 0 Then
                    If MonatVerbr(int_Index).Kosten / MonatVerbr(int_Index).Liter > sng_y_Wert Then sng_y_Wert = MonatVerbr(int_Index).Kosten / MonatVerbr(int_Index).Liter
                End If
            Next
            sng_y_Wert /= Optionen.StdWaehrung.Faktor


            'Zeichne y-Achsen Einheiten
            If sng_y_Wert > 0 And sng_y_Wert <= 1 Then
                ' Scale tops are 1, 2 or 3 currency units per litre, with ticks measured up from
                ' 90. Example: a peak of 1.6 gives Ymax 2, with ticks at 0.5, 1, 1.5 and 2, each
                ' 7.5 units apart.
                sng_y_Ymax = 1
                For int_Index = 1 To 4
                    sng_y_Origin = sng_Einheit_y * 3 - (sng_Einheit_y / 1) * int_Index * 0.25
                    objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, sng_y_Origin, sng_PosX_Saeulen + 1, sng_y_Origin)
                    objGraphic.DrawString(CType(int_Index * 0.25, String), frSchrift, bsSchwarz, sng_PosX_Saeulen - objGraphic.MeasureString("X.XX", frSchrift).Width, sng_y_Origin - objGraphic.MeasureString("X", frSchrift).Height / 2)
                Next
            ElseIf sng_y_Wert > 1 And sng_y_Wert <= 2 Then
                sng_y_Ymax = 2
                For int_Index = 1 To 4
                    sng_y_Origin = sng_Einheit_y * 3 - (sng_Einheit_y / 2) * (int_Index * 0.5)
                    objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, sng_y_Origin, sng_PosX_Saeulen + 1, sng_y_Origin)
                    objGraphic.DrawString(CType(int_Index * 0.5, String), frSchrift, bsSchwarz, sng_PosX_Saeulen - objGraphic.MeasureString("X.X", frSchrift).Width, sng_y_Origin - objGraphic.MeasureString("X", frSchrift).Height / 2)
                Next
            ElseIf sng_y_Wert > 2 And sng_y_Wert <= 3 Then
                sng_y_Ymax = 3
                For int_Index = 1 To 3
                    sng_y_Origin = sng_Einheit_y * 3 - (sng_Einheit_y / 3) * int_Index
                    objGraphic.DrawLine(pnAchse, sng_PosX_Saeulen, sng_y_Origin, sng_PosX_Saeulen + 1, sng_y_Origin)
                    objGraphic.DrawString(CType(int_Index, String), frSchrift, bsSchwarz, sng_PosX_Saeulen - objGraphic.MeasureString("X", frSchrift).Width, sng_y_Origin - objGraphic.MeasureString("X", frSchrift).Height / 2)
                Next
            Else
                ' Any other peak becomes the scale top itself, without ticks.
                sng_y_Ymax = sng_y_Wert
            End If


            If sng_y_Wert > 0 Then
                'Zeichne Linien
                pnSaeule.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                bsGrauTransp.Color = GrafikOptionen.Farbe_Linie_KraftstKosten

                ' The offset of 1.5 widths centres each point over the middle of its bar column in
                ' the upper chart.
                sng_x_Saeule = sng_PosX_Saeulen + sng_wSaeule * 1.5
                For int_Index = 0 To UBound(MonatVerbr)
                    ' Entries with Kosten of -1 or below get no point, but they keep their slot
                    ' and date label.
                    If MonatVerbr(int_Index).Liter > 0 And MonatVerbr(int_Index).Kosten > -1 Then
                        sng_Strich = MonatVerbr(int_Index).Kosten / MonatVerbr(int_Index).Liter
                        sng_Strich /= Optionen.StdWaehrung.Faktor

                        ' Draws a circle of diameter 1 centred on the value. Example: 1.60 with
                        ' Ymax 2 lands at y 90 - 24 = 66.
                        objGraphic.FillEllipse(bsGrauTransp, sng_x_Saeule - 0.5F, (sng_Einheit_y * 3) - (sng_Strich / sng_y_Ymax * sng_Einheit_y) - 0.5F, 1, 1)
                        objGraphic.DrawEllipse(pnSaeule, sng_x_Saeule - 0.5F, (sng_Einheit_y * 3) - (sng_Strich / sng_y_Ymax * sng_Einheit_y) - 0.5F, 1, 1)

                        If GrafikOptionen.Check_WerteAnzeigen_Kraftst = True And objGraphic.MeasureString("X.XX", frSchrift).Width <= 2 * sng_wSaeule Then objGraphic.DrawString(Format(sng_Strich, "0.00"), frSchrift, bsSchwarz, sng_x_Saeule - objGraphic.MeasureString("X.XX", frSchrift).Width / 2, (sng_Einheit_y * 3) - (sng_Strich / sng_y_Ymax * sng_Einheit_y) - objGraphic.MeasureString("X", frSchrift).Height - 2)
                    End If
                    ' The dd.MM. date goes below the baseline only if a sample of its width fits
                    ' in two columns, so crowded months show no dates.
                    If objGraphic.MeasureString("XX.XX.", frSchrift).Width <= 2 * sng_wSaeule Then objGraphic.DrawString(Format(MonatVerbr(int_Index).Datum.Day, "00") & "." & Format(MonatVerbr(int_Index).Datum.Month, "00") & ".", frSchrift, bsSchwarz, sng_x_Saeule - (sng_wSaeule / 2), sng_Einheit_y * 3 + 1)
                    sng_x_Saeule += 2 * sng_wSaeule
                Next

                ' Restarts at the centre of entry 0. Each step draws the segment from the previous
                ' entry's point to the current entry's point, so x advances after drawing.
                sng_x_Saeule = sng_PosX_Saeulen + sng_wSaeule * 1.5
                If UBound(MonatVerbr) > 0 Then
                    For int_Index = 1 To UBound(MonatVerbr)
                        ' Lines only join neighbours that both have litres and known costs; the value
                        ' is computed inline and has to match the formula used for the points.
                        If MonatVerbr(int_Index).Liter > 0 And MonatVerbr(int_Index - 1).Liter > 0 And MonatVerbr(int_Index).Kosten > -1 And MonatVerbr(int_Index - 1).Kosten > -1 Then objGraphic.DrawLine(pnSaeule, sng_x_Saeule, sng_Einheit_y * 3 - (MonatVerbr(int_Index - 1).Kosten / (MonatVerbr(int_Index - 1).Liter * Optionen.StdWaehrung.Faktor) / sng_y_Ymax * sng_Einheit_y), sng_x_Saeule + 2 * sng_wSaeule, sng_Einheit_y * 3 - (MonatVerbr(int_Index).Kosten / (MonatVerbr(int_Index).Liter * Optionen.StdWaehrung.Faktor) / sng_y_Ymax * sng_Einheit_y))
                        sng_x_Saeule += 2 * sng_wSaeule
                    Next
                End If

                ' The pen is changed here only after all points and segments have used the solid
                ' pen. An average of -1 or below draws nothing.
                If sng_Mittel_Kraftst > -1 Then
                    'Zeichne Mittelwert
                    pnSaeule.Width = 0.1
                    pnSaeule.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                    pnSaeule.DashStyle = Drawing2D.DashStyle.Dash
                    ' Runs from just inside the axis to x 129, at the average's height on the cost
                    ' scale.
                    objGraphic.DrawLine(pnSaeule, sng_PosX_Saeulen + 1, sng_Einheit_y * 3 - (sng_Mittel_Kraftst / sng_y_Ymax * sng_Einheit_y), 129, sng_Einheit_y * 3 - (sng_Mittel_Kraftst / sng_y_Ymax * sng_Einheit_y))

                    bsGrauTransp.Color = GrafikOptionen.Farbe_Hintergrund_Kraftst
                    ' sng_Einheit_y * 3 doubles as the label's x of 90. The box behind the label
                    ' is filled with the background colour so the dashed line does not run through
                    ' the text.
                    objGraphic.FillRectangle(bsGrauTransp, sng_Einheit_y * 3, sng_Einheit_y * 3 - (sng_Mittel_Kraftst / sng_y_Ymax * sng_Einheit_y) + objGraphic.MeasureString("X", frSchrift).Height * 0.3F, objGraphic.MeasureString("Mittelwert: X.XX XXX/l", frSchrift).Width, objGraphic.MeasureString("X", frSchrift).Height)
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            objGraphic.DrawString("Mittelwert: " & Format(sng_Mittel_Kraftst, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", frSchrift, bsSchwarz, sng_Einheit_y * 3, sng_Einheit_y * 3 - (sng_Mittel_Kraftst / sng_y_Ymax * sng_Einheit_y) + objGraphic.MeasureString("X", frSchrift).Height * 0.3)
                        Case "English"
                            objGraphic.DrawString("Average: " & Format(sng_Mittel_Kraftst, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", frSchrift, bsSchwarz, sng_Einheit_y * 3, sng_Einheit_y * 3 - (sng_Mittel_Kraftst / sng_y_Ymax * sng_Einheit_y) + objGraphic.MeasureString("X", frSchrift).Height * 0.3)
                        Case Else
                            objGraphic.DrawString("Mittelwert: " & Format(sng_Mittel_Kraftst, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", frSchrift, bsSchwarz, sng_Einheit_y * 3, sng_Einheit_y * 3 - (sng_Mittel_Kraftst / sng_y_Ymax * sng_Einheit_y) + objGraphic.MeasureString("X", frSchrift).Height * 0.3)
                    End Select
                End If
            End If
        End If
        ' Releases the GDI resources of the Graphics and of each pen, font and brush. This also
        ' runs when MonatVerbr is Nothing and only the axes and titles were drawn.
        objGraphic.Dispose() : pnAchse.Dispose() : pnSaeule.Dispose() : frFettSchrift.Dispose() : frSchrift.Dispose() : bsSchwarz.Dispose() : bsGrauTransp.Dispose()
    End Sub

End Class
