' Draws the monthly evaluation charts into the picGrafik picture box. One chart is a pie chart
' with a legend that splits the month's costs into four categories. The other is a fuel chart,
' with consumption bars on its upper half and cost-per-litre points joined by a line on its lower
' half. Both methods set the background colour, call Refresh and then draw through a Graphics from
' CreateGraphics, scaled so that all coordinates lie on a virtual 135 by 100 canvas. Data comes
' from MonatsUebersicht, MonatVerbr, JahrVerbr and the option settings for language, colours and
' currency, and amounts are divided by the currency factor before display.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region "Grafik-/Auswertungs-Funktionen"
    ''' <summary>
    ''' Draws the pie chart of the four monthly sums. For example, sums of 60, 20, 10 and 10 with
    ''' factor 1 give a total of 100 and slices of 0–216, 216–288, 288–324 and 324–360 degrees. The
    ''' legend then shows 60 %, 20 %, 10 % and 10 %.
    ''' </summary>
    Private Sub Zeichne_Monat_Gesamt()
        Dim myPen As Pen, myTextPen As Pen 'Zeichenstift
        Dim BigFont As Font, SmallFont As Font 'Schriftgröße/-arten
        Dim BlackBrush As SolidBrush, SecBrush As SolidBrush 'Pinselfarbe
        Dim ax As Graphics 'Grafik-Objekt
        Dim i As Integer 'Schleifenvariable
        ' Indices 0 to 3 stand for fuel, service, fixed costs and other, in the same order as
        ' Farbe and the Kostenarten_De and Kostenarten_Eng label arrays used in the legend.
        Dim Werte(3) As Single 'Werte des Monats
        Dim GesamtKosten As Single = 0 'Summe der Gesamtkosten
        'Variablen für das Kuchendiagramm
        'Start- und Endwinkel
        Dim Start As Single = 0
        Dim Ende As Single
        Dim Farbe(3) As System.Drawing.Color 'Farbe

        'Grafik initialisieren!
        'Wird am Anfang gebraucht!
        myPen = New Pen(System.Drawing.Color.Black, 0.1!)
        myTextPen = New Pen(System.Drawing.Color.Red, 0.5!)
        ' The font size of 2 is this small because the world transform set below scales text along
        ' with the geometry, so the text grows with the picture box.
        BigFont = New Font("Microsoft Sans Serif", 2.0!, FontStyle.Bold)
        SmallFont = New Font("Microsoft Sans Serif", 2.0!)
        BlackBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        SecBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Gray)

        'Aktualisiere die Grafik
        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund
        ' Refresh repaints the box at once with the new background and erases the previous chart,
        ' so it has to come before any drawing or the drawing would be painted over.
        picGrafik.Refresh()
        ' After the following ScaleTransform, one unit is picGrafik.Width/135 pixels across and
        ' Height/100 pixels down. For example, a 270 by 200 pixel box gives a factor of 2, so x =
        ' 10 lands on pixel 20.
        ax = picGrafik.CreateGraphics()
        'Verzerrung auf Bildgroesse
        ax.ScaleTransform(CSng(picGrafik.Width / 135), CSng(picGrafik.Height / 100))

        'Gesamt: 135*100
        'Diagramm-Ueberschrift schreiben
        'Monatsuebersicht: Ausgabenverhaeltnis (Kuchendiagramm)
        If Optionen.Sprache = "Deutsch" Then
            ' Any language value other than "English", including an unknown one, falls through to
            ' the German text; the same pattern is used for every label below.
            ax.DrawString("Übersicht aller Ausgaben", BigFont, BlackBrush, 10.0!, 5.0!)
        ElseIf Optionen.Sprache = "English" Then
            ax.DrawString("Overview of all costs", BigFont, BlackBrush, 10.0!, 5.0!)
        Else
            ax.DrawString("Übersicht aller Ausgaben", BigFont, BlackBrush, 10.0!, 5.0!)
        End If

        ' The chart and legend are drawn only when none of the four sums is negative and their
        ' total is above zero; otherwise only the heading appears.
        If MonatsUebersicht.SummeTanken > -1 And MonatsUebersicht.SummeService > -1 And MonatsUebersicht.SummeFixKosten > -1 And MonatsUebersicht.SummeSonstiges > -1 And MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + MonatsUebersicht.SummeFixKosten + MonatsUebersicht.SummeSonstiges > 0 Then
            ' The slice colours come from the same option settings as the fuel bar colour, so each
            ' category keeps one colour across the charts.
            Farbe(0) = GrafikOptionen.Farbe_Saeule_KraftstVerbr
            Farbe(1) = GrafikOptionen.Farbe_Saeule_Service
            Farbe(2) = GrafikOptionen.Farbe_Saeule_FixeKosten
            Farbe(3) = GrafikOptionen.Farbe_Saeule_Sonstiges

            'Zeichne Kuchendiagramm
            'Gesamtkosten gleich 360 Grad 
            GesamtKosten = (MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + MonatsUebersicht.SummeFixKosten + MonatsUebersicht.SummeSonstiges) / Optionen.StdWaehrung.Faktor

            'Organisiere die Kosten in einem Werte-Feld
            Werte(0) = MonatsUebersicht.SummeTanken / Optionen.StdWaehrung.Faktor
            ' Each sum is divided by the currency factor, just like the total, so the shares stay
            ' the same while the legend amounts appear in the selected currency.
            Werte(1) = MonatsUebersicht.SummeService / Optionen.StdWaehrung.Faktor
            Werte(2) = MonatsUebersicht.SummeFixKosten / Optionen.StdWaehrung.Faktor
            Werte(3) = MonatsUebersicht.SummeSonstiges / Optionen.StdWaehrung.Faktor

            'Beginne Kreisteile einzeln zu zeichnen
            For i = 0 To 3

                SecBrush.Color = Farbe(i)
                ' Ende is accumulated from the running Start rather than computed per slice, so
                ' the last slice ends at 360 degrees apart from float rounding. A category sum of
                ' zero gives a slice with zero sweep.
                Ende = Start + (Werte(i) / GesamtKosten * 360)
                ' FillPie expects a start angle and a sweep, hence Ende - Start. The 60 by 60
                ' bounding box at (10, 20) makes the pie a circle in virtual units.
                ax.FillPie(SecBrush, 10, 20, 60, 60, Start, Ende - Start)
                ax.DrawPie(myPen, 10, 20, 60, 60, Start, Ende - Start)
                Start = Ende
            Next

            'Zeichne Legende
            Dim lx As Single
            Dim ly As Single
            ' The legend begins to the right of the pie, which spans x from 10 to 70.
            lx = 75
            ly = 20
            For i = 0 To 3
                SecBrush.Color = Farbe(i)
                ' Each row has a 10 by 3.5 colour swatch, the category name at lx + 12 and the
                ' amount at lx + 32.
                ax.FillRectangle(SecBrush, lx, ly, 10, 3.5!)
                ax.DrawRectangle(myPen, lx, ly, 10, 3.5!)
                If Optionen.Sprache = "Deutsch" Then
                    ax.DrawString(Kostenarten_De(i), SmallFont, BlackBrush, lx + 12, ly)
                ElseIf Optionen.Sprache = "English" Then
                    ax.DrawString(Kostenarten_Eng(i), SmallFont, BlackBrush, lx + 12, ly)
                Else
                    ax.DrawString(Kostenarten_De(i), SmallFont, BlackBrush, lx + 12, ly)
                End If
                ' The percentage is rounded by the "0" format. For example, 20 out of 100 prints
                ' "20 %", while 1 out of 3 prints "33 %".
                ax.DrawString(Format(Werte(i), "0.00") & " " & Optionen.StdWaehrung.Name & " (" & Format(Werte(i) / GesamtKosten * 100, "0") & " %)", SmallFont, BlackBrush, lx + 32, ly)
                ' Rows are spaced by twice the measured text height, so the spacing follows the
                ' scaled font.
                ly += ax.MeasureString("X", SmallFont).Height * 2
            Next
        End If
        ' The Graphics from CreateGraphics and every pen, font and brush created above are
        ' released here. The method has no early exit, so this line is always reached.
        ax.Dispose() : myPen.Dispose() : myTextPen.Dispose() : BigFont.Dispose() : SmallFont.Dispose() : BlackBrush.Dispose() : SecBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the fuel chart. The upper area, with its baseline at y 45, shows l/100km bars, and the
    ''' lower area, with its baseline at y 90, shows cost-per-litre points. Both areas share the
    ''' column layout, so entry i sits in the same column in both halves.
    ''' </summary>
    Private Sub Zeichne_Monat_Kraftst()
        Dim myPen As Pen, myTextPen As Pen 'Zeichenstift
        Dim BigFont As Font, SmallFont As Font 'Schriftgröße/-arten
        Dim BlackBrush As SolidBrush
        Dim SecBrush As SolidBrush
        Dim ax As Graphics
        ' This is the height in virtual units that the scale maximum reaches. Bars and points are
        ' measured upward from the baselines at y 45 and y 90.
        Dim SaeulenHoehe As Single = 30 'Hoehe der Diagrammflaeche
        Dim i As Integer
        Dim yPos As Single 'Y-Koordinate des Hilfsstrichs
        Dim GesamtKost As Single 'Gesamtkosten
        Dim KostenMittelwert As Single 'Kosten pro Liter Mittelwert
        Dim DurchSchnVerbr As Single
        ' This is the scale maximum used for both halves, despite its name. MaxWert_verbrauch is
        ' reused later to hold the highest cost per litre.
        Dim MaxWert_kosten As Single 'Skalenmaximum
        Dim MaxWert_verbrauch As Single 'Verbrauchsmaximum
        Dim MinVerbr As Single
        Dim verbr As Single
        Dim Links As Single = 11 'X-Koordinate der Y-Achsen
        Dim SaeulenBreit As Single 'Saeulen-Breite
        ' This is the x position of the current column. It grows by 2 * SaeulenBreit per entry, so
        ' each bar is followed by a gap of the same width.
        Dim StartZumSaeulenanfang_x As Single 'Von 0 aus gesehen

        'Grafik initialisieren!
        'Wird am Anfang gebraucht!
        myPen = New Pen(System.Drawing.Color.Black, 0.1!)
        ' This pen draws the cost points and the line between them. It is later changed to a thin,
        ' dashed pen in the mean-line colour.
        myTextPen = New Pen(System.Drawing.Color.Red, 0.5!)
        BigFont = New Font("Microsoft Sans Serif", 2.0!, FontStyle.Bold)
        SmallFont = New Font("Microsoft Sans Serif", 2.0!)
        BlackBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        SecBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Gray)


        ' Holds one entry's cost per litre after conversion to the selected currency.
        Dim BarTemp As Single

        'Aktualisiere die Grafik
        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund
        picGrafik.Refresh()
        ax = picGrafik.CreateGraphics()
        'Verzerrung auf Bildgroesse
        ax.ScaleTransform(CSng(picGrafik.Width / 135), CSng(picGrafik.Height / 100))

        'Zeichne Grundstruktur:
        'Gesamt: 135*100
        'X-Achse von links 11

        ax.DrawLine(myPen, Links, 45, 130, 45)
        'Zweite X-Achse zeichnen
        ax.DrawLine(myPen, Links, 90, 130, 90)

        'Y-Achse oben 10
        ax.DrawLine(myPen, Links, 45, Links, 10)
        'Y2-Achse oben 55
        ax.DrawLine(myPen, Links, 90, Links, 55)

        'Diagramm-Ueberschrift schreiben
        If Optionen.Sprache = "Deutsch" Then
            ' The two headings sit at y 5 and y 50, just above the upper and lower chart areas.
            ax.DrawString("Kraftstoffverbrauch", BigFont, BlackBrush, Links, 5)
            ax.DrawString("Kosten pro Liter", BigFont, BlackBrush, Links, 50)
        ElseIf Optionen.Sprache = "English" Then
            ax.DrawString("Fuel consumption", BigFont, BlackBrush, Links, 5)
            ax.DrawString("Cost per Liter", BigFont, BlackBrush, Links, 50)
        Else
            ax.DrawString("Kraftstoffverbrauch", BigFont, BlackBrush, Links, 5)
            ax.DrawString("Kosten pro Liter", BigFont, BlackBrush, Links, 50)
        End If
        'Achsenbeschriftung
        'Drehung um 270 Grad
        ax.RotateTransform(270)
        ' After rotating by 270 degrees, a point (x, y) appears at (y, -x). So (-30, 1) places
        ' this label at x 1, y 30, next to the upper axis, and (-70, 1) places the currency label
        ' at x 1, y 70, next to the lower axis; both read from bottom to top.
        ax.DrawString("l / 100km", SmallFont, BlackBrush, -30, 1)
        ax.DrawString(Optionen.StdWaehrung.Name & " / l", SmallFont, BlackBrush, -1 * (70), 1)
        ' Rotating back by -270 leaves only the scaling, so the drawing below uses ordinary
        ' coordinates again.
        ax.RotateTransform(-270)

        ' Without monthly entries, only the axes, headings and axis labels are drawn.
        If IsNothing(MonatVerbr) = False Then
            'Gesamt-Breite teilen
            'Links 11: Rechts 130

            'Saeulenbreite aus der Anzahl der Eintraege bestimmen
            If UBound(MonatVerbr) <= 9 Then
                ' n entries need 2n + 1 widths: a leading gap, then a bar and a gap for each
                ' entry. Up to 10 entries use the 10-entry width of 119/21 ≈ 5.67; for example, 15
                ' entries give 119/31 ≈ 3.84. The Kraftstoffmonatsverbrauch call that follows
                ' receives the totals, including MaxWert_verbrauch and KostenMittelwert, which
                ' decide what is drawn.
                SaeulenBreit = (130 - Links) / 21
            Else
                SaeulenBreit = (130 - Links) / (2 * (UBound(MonatVerbr) + 1) + 1)
            End If

            'Nun die Mittel- und Maximalwerte ermitteln
            Kraftstoffmonatsverbrauch(MonatVerbr, GesamtKost, KostenMittelwert, DurchSchnVerbr, MaxWert_verbrauch, MinVerbr)
            'Art des Diagramms wählen
            If MaxWert_verbrauch > 0 And MaxWert_verbrauch <= 5 Then
                'KRAFTSTOFFVERBRAUCH 
                'Kraftstoffverbrauch-Rahmen
                MaxWert_kosten = 5
                'Hilfsstrich zeichnen
                For i = 1 To 5
                    ' The highest consumption selects a scale of 5, 10, 15 or 20. For example, a
                    ' maximum of 7.3 chooses the scale 10, with ticks labelled 2.5, 5, 7.5 and 10
                    ' at y 37.5, 30, 22.5 and 15.
                    yPos = 45 - SaeulenHoehe / 5 * i
                    ax.DrawLine(myPen, Links, yPos, Links + 1, yPos)
                    ' Each tick label is shifted left by the width of a placeholder as long as the
                    ' label, so that it ends at the axis and is centred on its tick.
                    ax.DrawString(CStr(i), SmallFont, BlackBrush, Links - ax.MeasureString("X", SmallFont).Width, yPos - ax.MeasureString("X", SmallFont).Height / 2)
                Next

            ElseIf MaxWert_verbrauch > 5 And MaxWert_verbrauch <= 10 Then
                'Hilfsstrich zeichnen
                MaxWert_kosten = 10
                For i = 1 To 4
                    yPos = 45 - SaeulenHoehe / 10 * (i * 2.5)
                    ax.DrawLine(myPen, Links, yPos, Links + 1, yPos)
                    ax.DrawString(CStr(i * 2.5), SmallFont, BlackBrush, Links - ax.MeasureString("X.X", SmallFont).Width, yPos - ax.MeasureString("X", SmallFont).Height / 2)
                Next

            ElseIf MaxWert_verbrauch > 10 And MaxWert_verbrauch <= 15 Then
                'Hilfsstrich zeichnen
                MaxWert_kosten = 15
                For i = 1 To 3
                    yPos = 45 - SaeulenHoehe / 15 * (i * 5)
                    ax.DrawLine(myPen, Links, yPos, Links + 1, yPos)
                    ax.DrawString(CStr(i * 5), SmallFont, BlackBrush, Links - ax.MeasureString("XX", SmallFont).Width, yPos - ax.MeasureString("X", SmallFont).Height / 2)
                Next


            ElseIf MaxWert_verbrauch > 15 And MaxWert_verbrauch <= 20 Then
                'Hilfsstrich zeichnen
                MaxWert_kosten = 20
                For i = 1 To 4
                    yPos = 45 - SaeulenHoehe / 20 * (i * 5)
                    ax.DrawLine(myPen, Links, yPos, Links + 1, yPos)
                    ax.DrawString(CStr(i * 5), SmallFont, BlackBrush, Links - ax.MeasureString("XX", SmallFont).Width, yPos - ax.MeasureString("X", SmallFont).Height / 2)
                Next
            Else
                ' Above 20, the scale maximum equals the highest value, so the tallest bar reaches
                ' the top, and no ticks are drawn.
                MaxWert_kosten = MaxWert_verbrauch
            End If

            'Skalierung geklärt!
            'verbr = Verbrauch

            'Kraftstoffverbrauch jedes Tankvorgangs einzeichnen
            'Teste den Maximalwert
            If MaxWert_verbrauch > 0 Then
                ' The first column starts one width to the right of the axis, which leaves the
                ' leading gap.
                StartZumSaeulenanfang_x = Links + SaeulenBreit
                SecBrush.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr
                ' The first entry of the month has no predecessor in MonatVerbr, so its distance
                ' is measured from the last KmStand of JahrVerbr(Datum.Month - 2). This branch is
                ' skipped when the month is 1, which would make that index -1.
                If mdlDateiInOut.Datum.Month > 1 Then
                    If IsNothing(mdlDateiInOut.JahrVerbr(mdlDateiInOut.Datum.Month - 2).KmStand) = False Then
                        If mdlDateiInOut.MonatVerbr(0).KmStand > 0 And mdlDateiInOut.MonatVerbr(0).Liter > 0 And _
                                mdlDateiInOut.JahrVerbr(mdlDateiInOut.Datum.Month - 2).KmStand(UBound(JahrVerbr(mdlDateiInOut.Datum.Month - 2).KmStand)) > 0 _
                                And mdlDateiInOut.MonatVerbr(0).KmStand > mdlDateiInOut.JahrVerbr(mdlDateiInOut.Datum.Month - 2).KmStand(UBound(JahrVerbr(mdlDateiInOut.Datum.Month - 2).KmStand)) Then

                            ' For example, 45 litres at KmStand 12600 after a previous reading of
                            ' 12000 give 100 * 45 / 600 = 7.5 l/100km. On a scale of 10, the bar
                            ' is 22.5 high and its top is at y 22.5.
                            verbr = 100 * mdlDateiInOut.MonatVerbr(0).Liter / (mdlDateiInOut.MonatVerbr(0).KmStand - mdlDateiInOut.JahrVerbr(mdlDateiInOut.Datum.Month - 2).KmStand(UBound(JahrVerbr(mdlDateiInOut.Datum.Month - 2).KmStand)))
                            'Verbrauch als Saeule zeichnen
                            ax.FillRectangle(SecBrush, StartZumSaeulenanfang_x, 45 - verbr / MaxWert_kosten * SaeulenHoehe, SaeulenBreit, verbr / MaxWert_kosten * SaeulenHoehe)
                            ax.DrawRectangle(myPen, StartZumSaeulenanfang_x, 45 - verbr / MaxWert_kosten * SaeulenHoehe, SaeulenBreit, verbr / MaxWert_kosten * SaeulenHoehe)

                            ' The value is printed above the bar only when the option is set and
                            ' "X.XX" fits within two column widths, so the labels disappear once
                            ' many entries make the columns narrow.
                            If GrafikOptionen.Check_WerteAnzeigen = True And ax.MeasureString("X.XX", SmallFont).Width <= 2 * SaeulenBreit Then
                                ax.DrawString(Format(verbr, "0.00"), SmallFont, BlackBrush, StartZumSaeulenanfang_x, 45 - verbr / MaxWert_kosten * SaeulenHoehe - ax.MeasureString("X", SmallFont).Height)
                            End If
                        End If
                    End If
                End If
                'X-Koordinate erhoehen
                StartZumSaeulenanfang_x += 2 * SaeulenBreit

                'Graph bilden
                If UBound(MonatVerbr) > 0 Then
                    ' The loop starts at 1 because each bar needs the preceding reading. The
                    ' column advances even when an entry is skipped, so the bars stay aligned with
                    ' the date labels below.
                    For i = 1 To UBound(MonatVerbr)
                        'Kraftstoffverbrauch als Saeule
                        If MonatVerbr(i).KmStand > 0 And MonatVerbr(i).Liter > 0 And MonatVerbr(i - 1).KmStand > 0 And MonatVerbr(i).KmStand > MonatVerbr(i - 1).KmStand Then
                            verbr = 100 * MonatVerbr(i).Liter / (MonatVerbr(i).KmStand - MonatVerbr(i - 1).KmStand)
                            'Verbrauch als Saeule zeichnen
                            ax.FillRectangle(SecBrush, StartZumSaeulenanfang_x, 45 - verbr / MaxWert_kosten * SaeulenHoehe, SaeulenBreit, verbr / MaxWert_kosten * SaeulenHoehe)
                            ax.DrawRectangle(myPen, StartZumSaeulenanfang_x, 45 - verbr / MaxWert_kosten * SaeulenHoehe, SaeulenBreit, verbr / MaxWert_kosten * SaeulenHoehe)

                            If GrafikOptionen.Check_WerteAnzeigen = True And ax.MeasureString("X.XX", SmallFont).Width <= 2 * SaeulenBreit Then
                                ax.DrawString(Format(verbr, "0.00"), SmallFont, BlackBrush, StartZumSaeulenanfang_x, 45 - verbr / MaxWert_kosten * SaeulenHoehe - ax.MeasureString("X", SmallFont).Height)
                            End If
                        End If

                        'Polygon weiter
                        StartZumSaeulenanfang_x += 2 * SaeulenBreit
                    Next i
                End If
            End If

            'Hoechste Kosten pro Liter ermitteln
            MaxWert_verbrauch = 0

            ' Finds the highest cost per litre among the entries that have litres, then converts
            ' it to the selected currency to choose the scale of the lower half.
            For i = 0 To UBound(MonatVerbr)
                If MonatVerbr(i).Liter > 0 Then
                    If MonatVerbr(i).Kosten / MonatVerbr(i).Liter > MaxWert_verbrauch Then
                        MaxWert_verbrauch = MonatVerbr(i).Kosten / MonatVerbr(i).Liter
                    End If
                End If
            Next
            ' Dividing the maximum by the factor gives it the same units as the converted points
            ' and ticks.
            MaxWert_verbrauch /= Optionen.StdWaehrung.Faktor
            ' The same bucket scheme applies here with maxima of 1, 2 or 3. For example, 1.65
            ' chooses the scale 2, with ticks labelled 0.5, 1, 1.5 and 2 at y 82.5, 75, 67.5 and
            ' 60; above 3, the maximum itself becomes the scale.
            If MaxWert_verbrauch > 0 And MaxWert_verbrauch <= 1 Then
                'KOSTEN pro Liter
                'Kosten pro Liter-Rahmen
                MaxWert_kosten = 1
                'Hilfsstrich zeichnen
                For i = 1 To 4
                    yPos = 90 - SaeulenHoehe / 1 * i * 0.25
                    ax.DrawLine(myPen, Links, yPos, Links + 1, yPos)

                    ax.DrawString(CStr(i * 0.25), SmallFont, BlackBrush, Links - ax.MeasureString("X.XX", SmallFont).Width, yPos - ax.MeasureString("X", SmallFont).Height / 2)
                Next
            ElseIf MaxWert_verbrauch > 1 And MaxWert_verbrauch <= 2 Then
                MaxWert_kosten = 2
                'Hilfsstrich zeichnen
                For i = 1 To 4
                    yPos = 90 - SaeulenHoehe / 2 * (i * 0.5)
                    ax.DrawLine(myPen, Links, yPos, Links + 1, yPos)
                    ax.DrawString(CStr(i * 0.5), SmallFont, BlackBrush, Links - ax.MeasureString("X.X", SmallFont).Width, yPos - ax.MeasureString("X", SmallFont).Height / 2)
                Next
            ElseIf MaxWert_verbrauch > 2 And MaxWert_verbrauch <= 3 Then
                MaxWert_kosten = 3
                'Hilfsstrich zeichnen
                For i = 1 To 3
                    yPos = 90 - SaeulenHoehe / 3 * i
                    ax.DrawLine(myPen, Links, yPos, Links + 1, yPos)
                    ax.DrawString(CStr(i), SmallFont, BlackBrush, Links - ax.MeasureString("X", SmallFont).Width, yPos - ax.MeasureString("X", SmallFont).Height / 2)
                Next
            Else
                MaxWert_kosten = MaxWert_verbrauch
            End If

            'Dritte und letzte Grafik zeichnen
            'Kosten pro Liter mit Mittelwert je Monat
            'Als Linie mit Punkten
            If MaxWert_verbrauch > 0 Then
                'Kosten pro Liter
                myTextPen.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                SecBrush.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                ' Points are centred in their columns at Links + 1.5 widths, the middle of the
                ' matching bar above.
                StartZumSaeulenanfang_x = Links + SaeulenBreit * 1.5

                For i = 0 To UBound(MonatVerbr)
                    If MonatVerbr(i).Liter > 0 And MonatVerbr(i).Kosten > -1 Then
                        ' For example, costs of 84 for 50 litres with factor 1 give 1.68. On a
                        ' scale of 2, that is y = 90 - 1.68 / 2 * 30 = 64.8, where a 1 by 1 circle
                        ' is drawn centred on the point.
                        BarTemp = MonatVerbr(i).Kosten / MonatVerbr(i).Liter

                        BarTemp /= Optionen.StdWaehrung.Faktor

                        'Zeichne nur Punkte!
                        ax.FillEllipse(SecBrush, CSng(StartZumSaeulenanfang_x - 0.5), CSng(90 - BarTemp / MaxWert_kosten * SaeulenHoehe - 0.5), 1, 1)
                        ax.DrawEllipse(myTextPen, CSng(StartZumSaeulenanfang_x - 0.5), CSng(90 - BarTemp / MaxWert_kosten * SaeulenHoehe - 0.5), 1, 1)

                        If GrafikOptionen.Check_WerteAnzeigen = True And ax.MeasureString("X.XX", SmallFont).Width <= 2 * SaeulenBreit Then
                            ' The label is centred over the point by its measured width and sits
                            ' one text height plus 2 units above it.
                            ax.DrawString(Format(BarTemp, "0.00"), SmallFont, BlackBrush, StartZumSaeulenanfang_x - (ax.MeasureString("X.XX", SmallFont).Width / 2), 90 - BarTemp / MaxWert_kosten * SaeulenHoehe - ax.MeasureString("X", SmallFont).Height - 2)
                        End If
                    End If

                    ' A date label is written under the lower axis at y 91 for every entry, even
                    ' those without a point, but only when "XX.XX." fits within two column widths.
                    If ax.MeasureString("XX.XX.", SmallFont).Width <= 2 * SaeulenBreit Then
                        ax.DrawString(Format(MonatVerbr(i).Datum.Day, "00") & "." & Format(MonatVerbr(i).Datum.Month, "00") & ".", SmallFont, BlackBrush, StartZumSaeulenanfang_x - (SaeulenBreit / 2), 91)
                    End If

                    'Polygon erweitern
                    StartZumSaeulenanfang_x += 2 * SaeulenBreit
                Next

                'Nun die Linie ziehen
                StartZumSaeulenanfang_x = Links + SaeulenBreit * 1.5
                ' Each segment joins column i - 1 to column i, so x starts at the first centre and
                ' grows by 2 * SaeulenBreit at every step.
                If UBound(MonatVerbr) > 0 Then
                    For i = 1 To UBound(MonatVerbr)
                        ' A segment is drawn only when both neighbouring entries have litres and
                        ' known costs, so gaps appear around entries without a point.
                        If MonatVerbr(i).Liter > 0 And MonatVerbr(i - 1).Liter > 0 And MonatVerbr(i).Kosten > -1 And MonatVerbr(i - 1).Kosten > -1 Then
                            ' Multiplying the litres by the factor in the divisor equals dividing
                            ' the cost per litre by it, so the segment ends meet the converted
                            ' points.
                            ax.DrawLine(myTextPen, StartZumSaeulenanfang_x, 90 - ((MonatVerbr(i - 1).Kosten / (MonatVerbr(i - 1).Liter * Optionen.StdWaehrung.Faktor)) / MaxWert_kosten * SaeulenHoehe) _
                                , StartZumSaeulenanfang_x + 2 * SaeulenBreit, 90 - (MonatVerbr(i).Kosten / (MonatVerbr(i).Liter * Optionen.StdWaehrung.Faktor)) / MaxWert_kosten * SaeulenHoehe)
                        End If
                        'Polygon erweitern
                        StartZumSaeulenanfang_x += 2 * SaeulenBreit
                    Next i
                End If
                ' KostenMittelwert is used here as it comes, without being divided by the currency
                ' factor, both for the dashed line's height and for the printed value.
                If KostenMittelwert > -1 Then
                    'Hilfslinie zum Mittelwert ziehen
                    myTextPen.Width = 0.1!
                    myTextPen.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                    myTextPen.DashStyle = Drawing2D.DashStyle.Dash
                    ' The dashed line runs from just right of the axis to x 129 across the lower
                    ' chart.
                    ax.DrawLine(myTextPen, Links + 1, 90 - (KostenMittelwert) / MaxWert_kosten * SaeulenHoehe, CSng(110 + 19), 90 - ((KostenMittelwert) / MaxWert_kosten) * SaeulenHoehe)
                    'Und den Wert ausgeben
                    SecBrush.Color = GrafikOptionen.Farbe_Hintergrund
                    ' A rectangle in the background colour, as wide as a template label, is drawn
                    ' below the line at x 90, so that lines and points do not show through the
                    ' text written on it.
                    ax.FillRectangle(SecBrush, 90, CSng(90 - ((KostenMittelwert) / MaxWert_kosten * SaeulenHoehe) + ax.MeasureString("X", SmallFont).Height * 0.3) _
                        , ax.MeasureString("Mittelwert: X.XX XXX/l", SmallFont).Width, ax.MeasureString("X", SmallFont).Height)
                    If Optionen.Sprache = "Deutsch" Then
                        ax.DrawString("Mittelwert: " & Format(KostenMittelwert, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", SmallFont, BlackBrush, 90, CSng(90 - ((KostenMittelwert) / MaxWert_kosten * SaeulenHoehe) + ax.MeasureString("X", SmallFont).Height * 0.3))
                    ElseIf Optionen.Sprache = "English" Then
                        ax.DrawString("Average: " & Format(KostenMittelwert, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", SmallFont, BlackBrush, 90, CSng(90 - ((KostenMittelwert) / MaxWert_kosten * SaeulenHoehe) + ax.MeasureString("X", SmallFont).Height * 0.3))
                    Else
                        ax.DrawString("Mittelwert: " & Format(KostenMittelwert, "0.00") & " " & Optionen.StdWaehrung.Name & " / l", SmallFont, BlackBrush, 90, CSng(90 - ((KostenMittelwert) / MaxWert_kosten * SaeulenHoehe) + ax.MeasureString("X", SmallFont).Height * 0.3))
                    End If
                End If

            End If
        End If
        ' Releases the same resources as in the pie chart method, also on the paths where only the
        ' axes were drawn.
        ax.Dispose() : myPen.Dispose() : myTextPen.Dispose() : BigFont.Dispose() : SmallFont.Dispose() : BlackBrush.Dispose() : SecBrush.Dispose()
    End Sub
#End Region
End Class
