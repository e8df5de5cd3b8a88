' Draws a yearly fuel chart into picGrafik from the twelve monthly entries in JahrVerbr, in two
' panels. The upper panel shows one bar per entry for litres per 100 km. The lower panel shows one
' dot per entry for cost per litre, with the dots joined by lines and, when an average is
' available, crossed by a dashed average line. Everything is painted straight onto the control
' with CreateGraphics in a 135 by 100 logical grid, so a later repaint of the picture box clears
' it. Both panels share one x slot layout, two slots per entry, and each y scale is picked from a
' single peak value before plotting: the consumption figure returned by
' mdlBerechnungen.Kraftstoffjahresverbrauch, and the highest cost per litre.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each month's Datum, KmStand, Liter and Kosten arrays are read with the same index, so they
    ''' must be at least as long as Datum. JahrVerbr must be filled before this is called.
    ''' </summary>
    Private Sub Zeichne_Jahr_Kraftst()
        ' Panel height in logical units: a value equal to the scale span is drawn 30 units tall,
        ' from baseline 45 up to 15 in the upper panel and from 90 up to 60 in the lower one.
        Dim coScaleY As Single = 30
        ' Left margin in logical units. Both y axes stand here, and tick labels are right-aligned
        ' against it.
        Dim coMinAbstand As Single = 11
        Dim intWerteanzahl, i, iTag, j As Integer
        Dim fltScaleSpanne, fltRandbreite As Single
        Dim fltXZwischenraum As Single
        Dim fltY As Single
        Dim fltKostenpL, fltKostenGesamt, fltKrVerbrMittel, fltKosten, fltVerbrauch, fltMittelwert, fltKrVerbrMin, fltTagVerbrauch As Single
        Dim penAchse, penKostenMittelw As Pen
        Dim fontTitel, fontText As Font
        Dim Brush_text As New SolidBrush(Color.Black)
        Dim Brush_Linie As New SolidBrush(Color.Gray)
        Dim grafik As Graphics

        intWerteanzahl = 0
        ' Pen widths and font sizes pass through the scale transform below, so these small numbers
        ' grow with the picture box.
        penAchse = New Pen(Color.Black, 0.1)
        penKostenMittelw = New Pen(Color.Red, 0.5)
        fontTitel = New Font("Microsoft Sans Serif", 2, FontStyle.Bold)
        fontText = New Font("Microsoft Sans Serif", 2)

        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund_Kraftst
        ' Refresh repaints at once with the new background, so it has to come before any drawing
        ' or it would wipe the chart.
        picGrafik.Refresh()
        grafik = picGrafik.CreateGraphics()
        ' Maps a 135 by 100 logical grid onto the box whatever its size, and every coordinate
        ' below is in these units; for example, a 270 by 200 pixel box gives 2 pixels per unit.
        grafik.ScaleTransform(picGrafik.Width / 135, picGrafik.Height / 100)

        '//////// Achsen und Skala
        grafik.DrawLine(penAchse, coMinAbstand, CSng(45), CSng(130), CSng(45))
        ' The baselines are at y 45 (consumption) and y 90 (cost per litre), and both run to x
        ' 130.
        grafik.DrawLine(penAchse, coMinAbstand, CSng(90), CSng(130), CSng(90))
        grafik.DrawLine(penAchse, coMinAbstand, CSng(45), coMinAbstand, CSng(10)) 'mittlere Y-Achse
        grafik.DrawLine(penAchse, coMinAbstand, CSng(90), coMinAbstand, CSng(55)) ' untere Y-Achse

        ' Any language other than English falls back to the German titles.
        Select Case Optionen.Sprache
            Case "Deutsch"
                grafik.DrawString("Kraftstoffverbrauch", fontTitel, Brush_text, coMinAbstand, CSng(5)) ' Titel
                grafik.DrawString("Kosten pro Liter", fontTitel, Brush_text, coMinAbstand, CSng(50)) ' Titel
            Case "English"
                grafik.DrawString("Fuel consumption", fontTitel, Brush_text, coMinAbstand, CSng(5)) ' Titel
                grafik.DrawString("Cost per Liter", fontTitel, Brush_text, coMinAbstand, CSng(50)) ' Titel
            Case Else
                grafik.DrawString("Kraftstoffverbrauch", fontTitel, Brush_text, coMinAbstand, CSng(5)) ' Titel
                grafik.DrawString("Kosten pro Liter", fontTitel, Brush_text, coMinAbstand, CSng(50)) ' Titel
        End Select
        ' Under a 270 degree rotation, a point (x, y) lands at (y, −x), so (−30, 1) lands at x 1,
        ' y 30 beside the upper panel and (−70, 1) at x 1, y 70 beside the lower one, with the
        ' text running upward.
        grafik.RotateTransform(270) ' Text drehen
        grafik.DrawString("l / 100km", fontText, Brush_text, -30, 1)
        grafik.DrawString(Optionen.StdWaehrung.Name & " / l", fontText, Brush_text, -70, 1)
        ' The rotation is undone at once, because every later coordinate assumes upright axes.
        grafik.RotateTransform(-270) ' Text wieder normal ausrichten

        ' Anzahl der Tage ermittelt
        For i = 0 To 11
            ' A month adds UBound of its Datum plus one entries, and a month whose Datum is
            ' Nothing adds none.
            With JahrVerbr(i)
                If Not IsNothing(.Datum) Then ' Liste nicht leer ?
                    intWerteanzahl += UBound(.Datum) + 1
                End If
            End With
        Next i


        ' With no entries at all, only the axes and titles are drawn.
        If intWerteanzahl > 0 Then
            If intWerteanzahl <= 10 Then
                ' With ten entries or fewer, the slot width is fixed as if there were ten, 119/21
                ' ≈ 5.67 units, so a few bars do not grow very wide.
                fltXZwischenraum = ((130 - coMinAbstand) / (10 + 11)) ' nur für 10 Tage optimiert
            Else
                ' Each entry takes two slots (bar plus gap), plus one leading slot; for example,
                ' 20 entries give 119/41 ≈ 2.90 units per slot.
                fltXZwischenraum = ((130 - coMinAbstand) / (2 * intWerteanzahl + 1)) ' durch +1 auch zu Beginn Platz
            End If

            ' After this call, fltVerbrauch picks the consumption scale and fltMittelwert drives
            ' the dashed average line; the other outputs are not used in this method.
            Call mdlBerechnungen.Kraftstoffjahresverbrauch(JahrVerbr, fltKostenGesamt, fltMittelwert, fltKrVerbrMittel, fltVerbrauch, fltKrVerbrMin)

            '////////// Y-Wert scalierung berechnen und Skaleneinteilung zeichnen:
            '////// Y-Achse Skala kostenpro Liter und kraftstoffverbrauch
            If fltVerbrauch > 0.0 And fltVerbrauch <= 5.0 Then
                ' Span 5 puts ticks 1 to 5 six units apart, at 45 − 6·i.
                fltScaleSpanne = 5
                ' Y-Marke malen
                For i = 1 To 5
                    fltY = 45 - coScaleY / 5 * i
                    grafik.DrawLine(penAchse, coMinAbstand, fltY, coMinAbstand + 1, fltY)
                    ' The label is right-aligned to the axis using the width of a sample string
                    ' with the expected number of characters, and centred vertically on the tick.
                    grafik.DrawString(CStr(i), fontText, Brush_text, coMinAbstand - grafik.MeasureString("X", fontText).Width, fltY - grafik.MeasureString("X", fontText).Height / 2)
                Next i

            ElseIf fltVerbrauch > 5.0 And fltVerbrauch <= 10.0 Then
                fltScaleSpanne = 10
                ' Y-Marke malen
                For i = 1 To 4
                    ' Ticks sit at 2.5, 5, 7.5 and 10; for example, 7.5 sits at 45 − 22.5 = 22.5.
                    fltY = 45 - coScaleY / 10 * (i * 2.5)
                    grafik.DrawLine(penAchse, coMinAbstand, fltY, coMinAbstand + 1, fltY)
                    grafik.DrawString(CStr(i * 2.5), fontText, Brush_text, coMinAbstand - grafik.MeasureString("X.X", fontText).Width, fltY - grafik.MeasureString("X", fontText).Height / 2)
                Next i
            ElseIf fltVerbrauch > 10 And fltVerbrauch <= 15 Then
                fltScaleSpanne = 15
                ' Y-Marke malen
                For i = 1 To 3
                    fltY = 45 - coScaleY / 15 * (i * 5)
                    grafik.DrawLine(penAchse, coMinAbstand, fltY, coMinAbstand + 1, fltY)
                    grafik.DrawString(CStr(i * 5), fontText, Brush_text, coMinAbstand - grafik.MeasureString("XX", fontText).Width, fltY - grafik.MeasureString("X", fontText).Height / 2)
                Next i
            ElseIf fltVerbrauch > 15 And fltVerbrauch <= 20 Then
                fltScaleSpanne = 20
                ' Y-Marke malen
                For i = 1 To 4
                    fltY = 45 - coScaleY / 20 * (i * 5)
                    grafik.DrawLine(penAchse, coMinAbstand, fltY, coMinAbstand + 1, fltY)
                    grafik.DrawString(CStr(i * 5), fontText, Brush_text, coMinAbstand - grafik.MeasureString("XX", fontText).Width, fltY - grafik.MeasureString("X", fontText).Height / 2)
                Next i
            Else
                ' Above 20, or at zero or below, the span is the value itself and no ticks are
                ' drawn; the bars are skipped below when the value is not positive.
                fltScaleSpanne = fltVerbrauch
            End If


            '///////// Säulen malen Sie bestehen aus der Summe von: Pro Liter Kosten, Verbrauch
            If fltVerbrauch > 0 Then
                ' The first bar starts one slot right of the axis, which leaves the leading gap.
                fltRandbreite = coMinAbstand + fltXZwischenraum

                Brush_Linie.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr
                For i = 0 To 11
                    With JahrVerbr(i)
                        If Not IsNothing(.Datum) Then
                            For iTag = 0 To UBound(.Datum)
                                ' The first entry of a month has no earlier reading in its own
                                ' arrays, so its distance is measured from the previous month's
                                ' readings.
                                If iTag = 0 Then
                                    ' KmStand_1 des ersten Tages finden
                                    If i > 0 Then
                                        ' The search goes back to the nearest earlier month whose
                                        ' KmStand exists and uses its last reading. Exit For stops
                                        ' there even if that reading fails the check, so older
                                        ' months are never tried, and for i = 0 the first entry
                                        ' gets no bar but still takes its slot.
                                        For j = i - 1 To 0 Step -1
                                            If Not IsNothing(JahrVerbr(j).KmStand) Then
                                                ' jetzt beide KmStände vorhanden
                                                If .KmStand(0) > 0 And .Liter(0) > 0 And JahrVerbr(j).KmStand(UBound(JahrVerbr(j).KmStand)) > 0 And .KmStand(0) > JahrVerbr(j).KmStand(UBound(JahrVerbr(j).KmStand)) Then
                                                    ' This is the litres of the fill-up over the
                                                    ' kilometres driven since the previous one, per 100
                                                    ' km; for example, 42 l after going from 10000 to
                                                    ' 10600 km gives 7.0.
                                                    fltTagVerbrauch = 100 * .Liter(0) / (.KmStand(0) - JahrVerbr(j).KmStand(UBound(JahrVerbr(j).KmStand)))
                                                    ' The bar hangs down to baseline 45 with height
                                                    ' value/span·30; for example, 7.0 on span 10 gives
                                                    ' height 21, so the top is at y 24.
                                                    grafik.FillRectangle(Brush_Linie, fltRandbreite, 45 - fltTagVerbrauch / fltScaleSpanne * coScaleY, fltXZwischenraum, fltTagVerbrauch / fltScaleSpanne * coScaleY)
                                                    grafik.DrawRectangle(penAchse, fltRandbreite, 45 - fltTagVerbrauch / fltScaleSpanne * coScaleY, fltXZwischenraum, fltTagVerbrauch / fltScaleSpanne * coScaleY)

                                                    ' wenn man die Zahl der aktuellen Zahl noch mit unterbringen kann (immer noch nur eine Stelle nach dem Komma)
                                                    If GrafikOptionen.Check_WerteAnzeigen_Kraftst And grafik.MeasureString("X.XX", fontText).Width <= 2 * fltXZwischenraum Then
                                                        grafik.DrawString(Format(fltTagVerbrauch, "0.00"), fontText, Brush_text, fltRandbreite, 45 - fltTagVerbrauch / fltScaleSpanne * coScaleY - grafik.MeasureString("X", fontText).Height)
                                                    End If
                                                End If
                                                Exit For
                                            End If
                                        Next j
                                    End If
                                Else
                                    ' The bar is skipped when a reading or the litres are zero, or
                                    ' when the odometer did not increase, which also rules out a
                                    ' zero or negative divisor.
                                    If .KmStand(iTag) > 0 And .Liter(iTag) > 0 And .KmStand(iTag - 1) > 0 And .KmStand(iTag) > .KmStand(iTag - 1) Then ' km_Stände > 0 und höher als die KmStände zuvor
                                        fltTagVerbrauch = 100 * .Liter(iTag) / (.KmStand(iTag) - .KmStand(iTag - 1))
                                        grafik.FillRectangle(Brush_Linie, fltRandbreite, 45 - fltTagVerbrauch / fltScaleSpanne * coScaleY, fltXZwischenraum, fltTagVerbrauch / fltScaleSpanne * coScaleY)
                                        grafik.DrawRectangle(penAchse, fltRandbreite, 45 - fltTagVerbrauch / fltScaleSpanne * coScaleY, fltXZwischenraum, fltTagVerbrauch / fltScaleSpanne * coScaleY)

                                        ' wenn man die Zahl der aktuellen Zahl noch mit unterbringen kann (immer noch nur eine Stelle nach dem Komma)
                                        If GrafikOptionen.Check_WerteAnzeigen_Kraftst And grafik.MeasureString("X.XX", fontText).Width <= 2 * fltXZwischenraum Then
                                            grafik.DrawString(Format(fltTagVerbrauch, "0.00"), fontText, Brush_text, fltRandbreite, 45 - fltTagVerbrauch / fltScaleSpanne * coScaleY - grafik.MeasureString("X", fontText).Height)

                                        End If
                                    End If

                                End If
                                ' This advances once per entry, whether or not a bar was drawn, so
                                ' slot k stays with the k-th entry and lines up with the cost dots
                                ' below.
                                fltRandbreite += 2 * fltXZwischenraum ' wieder der linke Rand
                            Next
                        End If
                    End With
                Next

            End If

            fltVerbrauch = 0 ' verwende fltVerbrauch hier nicht mehr als Verbrauch sondern als maximale Kosten pro Liter

            ' Suchen des maximalen Kostenwertes: Marke der y-Achse berechnen, nur ein mal in der Schleife berücksichtigt werden
            For i = 0 To 11
                With JahrVerbr(i)
                    If Not IsNothing(.Datum) Then
                        For iTag = 0 To UBound(.Datum)
                            ' Entries with no litres are skipped, so there is no division by zero.
                            If .Liter(iTag) > 0 Then
                                If (.Kosten(iTag) / .Liter(iTag)) > fltVerbrauch Then
                                    fltVerbrauch = .Kosten(iTag) / .Liter(iTag)
                                End If
                            End If
                        Next
                    End If
                End With
            Next
            ' Costs are converted to the display currency by dividing by its factor, and the dots
            ' below use the same conversion, so the scale and the points agree.
            fltVerbrauch /= Optionen.StdWaehrung.Faktor

            ' Skaleneinteilung Kosten/Liter
            If fltVerbrauch > 0.0 And fltVerbrauch <= 1.0 Then
                ' Span 1 puts ticks at 0.25, 0.5, 0.75 and 1, each 7.5 units apart.
                fltScaleSpanne = 1.0
                ' Y-Marke malen
                For i = 1 To 4
                    fltY = 90 - coScaleY / 1.0 * i * 0.25
                    grafik.DrawLine(penAchse, coMinAbstand, fltY, coMinAbstand + 1, fltY)
                    grafik.DrawString(CStr(i * 0.25), fontText, Brush_text, CSng(10) - grafik.MeasureString("X.XX", fontText).Width, fltY - grafik.MeasureString("X", fontText).Height / 2)
                Next i

            ElseIf fltVerbrauch > 1 And fltVerbrauch <= 2 Then
                fltScaleSpanne = 2.0
                ' Y-Marke malen
                For i = 1 To 4
                    ' Ticks sit at 0.5 to 2; for example, 1.5 sits at 90 − 15·1.5 = 67.5.
                    fltY = 90 - coScaleY / 2.0 * (i * 0.5)
                    grafik.DrawLine(penAchse, coMinAbstand, fltY, coMinAbstand + 1, fltY)
                    grafik.DrawString(CStr(i * 0.5), fontText, Brush_text, coMinAbstand - grafik.MeasureString("X.X", fontText).Width, fltY - grafik.MeasureString("X", fontText).Height / 2)
                Next i
            ElseIf fltVerbrauch > 2 And fltVerbrauch <= 3 Then
                fltScaleSpanne = 3.0
                ' Y-Marke malen
                For i = 1 To 3
                    fltY = 90 - coScaleY / 3 * i
                    grafik.DrawLine(penAchse, coMinAbstand, fltY, coMinAbstand + 1, fltY)
                    grafik.DrawString(CStr(i), fontText, Brush_text, coMinAbstand - grafik.MeasureString("X", fontText).Width, fltY - grafik.MeasureString("X", fontText).Height / 2)
                Next i
            Else
                ' Above 3, the span is the maximum itself, so the highest dot reaches exactly 30
                ' units up and no ticks are drawn.
                fltScaleSpanne = fltVerbrauch
            End If

            ' Linie der Kosten pro Liter eintragen
            If fltVerbrauch > 0 Then ' Kosten/Liter währen immer größer null, wenn überhaupt eine Eingabe von Kosten/Liter erfolgte 
                penKostenMittelw.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                Brush_Linie.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                ' Dots sit at the centre of each bar, half a slot further right than a bar's left
                ' edge: 11 + 1.5·slot.
                fltRandbreite = CSng(coMinAbstand + fltXZwischenraum * 1.5)

                ' Punkte einzeichnen
                For i = 0 To 11
                    With JahrVerbr(i)
                        If Not IsNothing(.Datum) Then
                            For iTag = 0 To UBound(.Datum)
                                ' A cost above −1 counts as present, so a zero cost still plots on
                                ' the baseline; the litres must be positive for the division.
                                If .Kosten(iTag) > -1 And .Liter(iTag) > 0 Then
                                    fltKostenpL = .Kosten(iTag) / .Liter(iTag)
                                    fltKostenpL /= Optionen.StdWaehrung.Faktor
                                    ' Each dot is a 1 by 1 circle centred on the point, which is
                                    ' why 0.5 is subtracted from both coordinates.
                                    grafik.FillEllipse(Brush_Linie, CSng(fltRandbreite - 0.5), CSng(90 - (fltKostenpL / fltScaleSpanne * coScaleY) - 0.5), 1, 1)
                                    grafik.DrawEllipse(penKostenMittelw, CSng(fltRandbreite - 0.5), CSng(90 - (fltKostenpL / fltScaleSpanne * coScaleY) - 0.5), 1, 1)

                                    ' wenn man die Zahl der aktuellen Zahl noch mit unterbringen kann (immer noch nur eine Stelle nach dem Komma)
                                    If GrafikOptionen.Check_WerteAnzeigen_Kraftst And grafik.MeasureString("X.XX", fontText).Width <= 2 * fltXZwischenraum Then
                                        ' The label is centred over the dot and raised by one text
                                        ' height plus 2 units.
                                        grafik.DrawString(Format(fltKostenpL, "0.00"), fontText, Brush_text, fltRandbreite - grafik.MeasureString("X.XX", fontText).Width / 2, (90 - (fltKostenpL / fltScaleSpanne * coScaleY)) - grafik.MeasureString("X", fontText).Height - 2)
                                    End If
                                End If
                                ' This uses the same stepping as the bars, so each dot stays in
                                ' its entry's slot.
                                fltRandbreite += 2 * fltXZwischenraum ' wieder der linke Rand

                            Next
                        End If
                    End With
                Next

                ' Linien zeichnen
                fltRandbreite = CSng(coMinAbstand + fltXZwischenraum * 1.5)
                ' This second pass starts again at the first dot and draws a segment from the
                ' previous entry's dot, two slots to the left, to the current one; the very first
                ' entry has no segment.
                For i = 0 To 11
                    With JahrVerbr(i)
                        If Not IsNothing(.Datum) Then
                            For iTag = 0 To UBound(.Datum)
                                If iTag = 0 Then
                                    ' KmStand_1 des ersten Tages finden
                                    If i > 0 Then
                                        ' Unlike the bar pass, this search takes the nearest
                                        ' earlier month with any Datum and joins to its last
                                        ' entry. If that entry lacks costs or litres, no segment
                                        ' is drawn and older months are not searched.
                                        For j = i - 1 To 0 Step -1
                                            If Not IsNothing(JahrVerbr(j).Datum) Then
                                                ' jetzt beide Kosten vorhanden
                                                If JahrVerbr(j).Liter(UBound(JahrVerbr(j).Liter)) > 0 And .Liter(0) > 0 And JahrVerbr(j).Kosten(UBound(JahrVerbr(j).Kosten)) > -1 And .Kosten(0) > -1 Then
                                                    fltKostenpL = JahrVerbr(j).Kosten(UBound(JahrVerbr(j).Kosten)) / JahrVerbr(j).Liter(UBound(JahrVerbr(j).Liter)) ' vorheriger Tag
                                                    fltKostenpL /= Optionen.StdWaehrung.Faktor
                                                    fltKosten = .Kosten(0) / .Liter(0) ' heutiger Tag
                                                    fltKosten /= Optionen.StdWaehrung.Faktor
                                                    grafik.DrawLine(penKostenMittelw, fltRandbreite - 2 * fltXZwischenraum, 90 - (fltKostenpL / fltScaleSpanne * coScaleY), fltRandbreite, 90 - (fltKosten / fltScaleSpanne * coScaleY))
                                                End If
                                                Exit For
                                            End If
                                        Next j
                                    End If
                                Else
                                    ' Both ends need positive litres and a cost above −1, the same
                                    ' rule the dots use, so a segment only joins two plotted dots.
                                    If .Liter(iTag) > 0 And .Liter(iTag - 1) > 0 And .Kosten(iTag) > -1 And .Kosten(iTag - 1) > -1 Then
                                        fltKostenpL = .Kosten(iTag - 1) / .Liter(iTag - 1)  '  letzter Tag (iTag -1)
                                        fltKostenpL /= Optionen.StdWaehrung.Faktor
                                        fltKosten = .Kosten(iTag) / .Liter(iTag) ' heutiger Tag (iTag)
                                        fltKosten /= Optionen.StdWaehrung.Faktor
                                        grafik.DrawLine(penKostenMittelw, fltRandbreite - 2 * fltXZwischenraum, 90 - (fltKostenpL / fltScaleSpanne * coScaleY), fltRandbreite, 90 - (fltKosten / fltScaleSpanne * coScaleY))
                                    End If
                                End If
                                fltRandbreite += 2 * fltXZwischenraum ' wieder der linke Rand
                            Next
                        End If
                    End With
                Next

                ' Mittelwert einzeichnen
                If fltMittelwert > -1 Then
                    ' The pen is changed only after all cost segments are drawn, because the
                    ' average line reuses the same Pen object.
                    penKostenMittelw.Width = 0.1
                    penKostenMittelw.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                    penKostenMittelw.DashStyle = Drawing2D.DashStyle.Dash

                    ' The dashed line runs from just right of the axis to x 129, at the average's
                    ' height on the current cost span.
                    grafik.DrawLine(penKostenMittelw, coMinAbstand + 1, 90 - (fltMittelwert / fltScaleSpanne * coScaleY), 129, 90 - (fltMittelwert / fltScaleSpanne * coScaleY))

                    Brush_Linie.Color = GrafikOptionen.Farbe_Hintergrund_Kraftst
                    ' A background-coloured box, sized for a sample label and starting at x 90
                    ' just below the line, is painted first so that the text stays readable over
                    ' dots and lines.
                    grafik.FillRectangle(Brush_Linie, CSng(90), CSng(90 - (fltMittelwert / fltScaleSpanne * coScaleY) + grafik.MeasureString("X", fontText).Height * 0.3), grafik.MeasureString("Mittelwert: X.XX XXX/l", fontText).Width, grafik.MeasureString("X", fontText).Height)

                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            grafik.DrawString("Mittelwert: " & Format(fltMittelwert, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", fontText, Brush_text, CSng(90), CSng(90 - (fltMittelwert / fltScaleSpanne * coScaleY) + grafik.MeasureString("X", fontText).Height * 0.3))
                        Case "English"
                            grafik.DrawString("Average: " & Format(fltMittelwert, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", fontText, Brush_text, CSng(90), CSng(90 - (fltMittelwert / fltScaleSpanne * coScaleY) + grafik.MeasureString("X", fontText).Height * 0.3))
                        Case Else
                            grafik.DrawString("Mittelwert: " & Format(fltMittelwert, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", fontText, Brush_text, CSng(90), CSng(90 - (fltMittelwert / fltScaleSpanne * coScaleY) + grafik.MeasureString("X", fontText).Height * 0.3))
                    End Select

                End If
            End If
        End If
        ' The Graphics object from CreateGraphics and every pen, font and brush made here are
        ' released before returning.
        grafik.Dispose() : penAchse.Dispose() : penKostenMittelw.Dispose() : fontTitel.Dispose() : fontText.Dispose() : Brush_text.Dispose() : Brush_Linie.Dispose()
    End Sub
End Class
