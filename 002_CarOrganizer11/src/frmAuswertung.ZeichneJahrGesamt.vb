' Draws a yearly summary chart of all car expenses onto the picture box picGrafik, as either a pie
' or a bar chart, depending on GrafikOptionen. It adds up twelve JahresUebersicht entries into
' four cost categories (fuel, service, fixed costs, other) and converts the totals with the chosen
' currency factor. Each category is drawn with its colour from GrafikOptionen and labelled in
' German or English. Drawing goes through CreateGraphics and is not kept by the control, so
' OnPaint triggers a redraw whenever the form repaints.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub Zeichne_Jahr_Gesamt()
        Dim j As Integer
        Dim Summe_Gesamt As Single = 0
        ' Index 0 to 3 is fuel, service, fixed costs and other, in the same order as Farben and
        ' the Kostenarten label arrays.
        Dim Kat_Summen(3) As Single
        Dim TextDisplay As String
        Dim alpha As Single
        Dim Winkel As Single = 0
        Dim Summe_Oben As Single = 0
        Dim Breite_Balken As Single = 17
        Dim Farben(3) As Color

        Dim Stift_Hell As New Pen(Color.Black, 0.1)
        Dim Stift_Colored As New Pen(Color.Red, 0.5)

        ' Font size 2 is in the scaled units set up below, so the text grows with the picture box.
        Dim FontTitel As New Font("Microsoft Sans Serif", 2, FontStyle.Bold)
        Dim FontKosten As New Font("Microsoft Sans Serif", 2)
        Dim BrushText As New SolidBrush(Color.Black)
        Dim Pinsel_Colored As New SolidBrush(Color.Gray)

        ' Farbe festlegen
        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund_Gesamt
        ' Grafik-Bild setzen
        picGrafik.Refresh()
        ' Refresh first repaints the box in the new background colour, so the drawing below lands
        ' on a cleared surface.
        Dim Graf As Graphics = picGrafik.CreateGraphics()
        ' Maps a logical area 135 wide and 100 high onto the box; for example, a 540-pixel-wide
        ' box gives factor 4, so x = 10 becomes 40 pixels.
        Graf.ScaleTransform(picGrafik.Width / 135, picGrafik.Height / 100)
        'Überschrift schreiben
        Select Case Optionen.Sprache
            ' Any language other than English falls back to the German text.
            Case "Deutsch"
                Graf.DrawString("Übersicht aller Ausgaben", FontTitel, BrushText, 10, 5)
            Case "English"
                Graf.DrawString("Overview of all costs", FontTitel, BrushText, 10, 5)
            Case Else
                Graf.DrawString("Übersicht aller Ausgaben", FontTitel, BrushText, 10, 5)
        End Select

        'Feld für Farbe einlesen
        Farben(0) = GrafikOptionen.Farbe_Saeule_Tanken
        Farben(1) = GrafikOptionen.Farbe_Saeule_Service
        Farben(2) = GrafikOptionen.Farbe_Saeule_FixeKosten
        Farben(3) = GrafikOptionen.Farbe_Saeule_Sonstiges

        For j = 0 To 11
            ' If any month has a category sum that is not greater than -1, drawing stops and only
            ' the title is shown.
            If (JahresUebersicht(j).SummeTanken > -1) And (JahresUebersicht(j).SummeService > -1) _
            And (JahresUebersicht(j).SummeFixKosten > -1) And (JahresUebersicht(j).SummeSonstiges > -1) Then

                Summe_Gesamt = Summe_Gesamt + JahresUebersicht(j).SummeTanken + JahresUebersicht(j).SummeService _
                                + JahresUebersicht(j).SummeFixKosten + JahresUebersicht(j).SummeSonstiges

                Kat_Summen(0) = Kat_Summen(0) + JahresUebersicht(j).SummeTanken
                Kat_Summen(1) = Kat_Summen(1) + JahresUebersicht(j).SummeService
                Kat_Summen(2) = Kat_Summen(2) + JahresUebersicht(j).SummeFixKosten
                Kat_Summen(3) = Kat_Summen(3) + JahresUebersicht(j).SummeSonstiges
            Else
                ' Every GDI object is released before the early exit, matching the cleanup at the
                ' end.
                Graf.Dispose() : Stift_Hell.Dispose() : Stift_Colored.Dispose() : FontTitel.Dispose() : FontKosten.Dispose() : BrushText.Dispose() : Pinsel_Colored.Dispose()
                Exit Sub
            End If
        Next
        ' The sums are converted into the chosen currency.
        Kat_Summen(0) = Kat_Summen(0) / Optionen.StdWaehrung.Faktor
        Kat_Summen(1) = Kat_Summen(1) / Optionen.StdWaehrung.Faktor
        Kat_Summen(2) = Kat_Summen(2) / Optionen.StdWaehrung.Faktor
        Kat_Summen(3) = Kat_Summen(3) / Optionen.StdWaehrung.Faktor
        ' The total is divided by the same factor as the categories, so the percentages are
        ' unchanged; for example, a factor of 2 turns 200 into 100.
        Summe_Gesamt /= Optionen.StdWaehrung.Faktor
        'Höchsten wert ermitteln
        Summe_Oben = Kat_Summen(0)
        ' Summe_Oben ends as the largest category and later scales the bars.
        For j = 0 To 3
            If Summe_Oben < Kat_Summen(j) Then Summe_Oben = Kat_Summen(j)
        Next

        If GrafikOptionen.Saeulendiagramm = False Then
            'Kreisdiagramm

            If Summe_Oben > 0 Then

                ' Each slice sweeps its share of 360 degrees, starting where the previous slice
                ' ended; sums of 50, 25, 25 and 0 give sweeps of 180, 90, 90 and 0 degrees,
                ' starting at 0, 180, 270 and 360.
                For j = 0 To 3
                    'einfärben
                    Pinsel_Colored.Color = Farben(j)
                    'Winkel berechnen
                    alpha = Winkel + (Kat_Summen(j) / Summe_Gesamt) * 360
                    'Winkel als Startwert merken für die nächste Zeichnung
                    Graf.FillPie(Pinsel_Colored, 10, 20, 60, 60, Winkel, alpha - Winkel)
                    Graf.DrawPie(Stift_Hell, 10, 20, 60, 60, Winkel, alpha - Winkel)
                    Winkel = alpha
                Next

                'Ausgabe der Legende und Beschriftung der Segmente
                Dim pos_X, Pos_Y As Single
                ' The legend column starts right of the pie, which spans x 10 to 70.
                pos_X = 75
                Pos_Y = 20
                For j = 0 To 3
                    Pinsel_Colored.Color = Farben(j)
                    Graf.FillRectangle(Pinsel_Colored, pos_X, Pos_Y, 10, 3.5F)
                    Graf.DrawRectangle(Stift_Hell, pos_X, Pos_Y, 10, 3.5F) 'Rahmen

                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            Graf.DrawString(Kostenarten_De(j), FontKosten, BrushText, pos_X + 12, Pos_Y)
                        Case "English"
                            Graf.DrawString(Kostenarten_Eng(j), FontKosten, BrushText, pos_X + 12, Pos_Y)
                        Case Else
                            Graf.DrawString(Kostenarten_De(j), FontKosten, BrushText, pos_X + 12, Pos_Y)
                    End Select

                    'Wert(e) anzeigen
                    If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                        TextDisplay = Format(Kat_Summen(j), "0.00") & " " & Optionen.StdWaehrung.Name
                        ' The amount is right-aligned at x 123 by subtracting its measured width,
                        ' and the percentage is right-aligned at x 133.
                        Graf.DrawString(TextDisplay, FontKosten, BrushText, pos_X + 48 - Graf.MeasureString(TextDisplay, FontKosten).Width, Pos_Y)
                        TextDisplay = " (" & Format(Kat_Summen(j) / Summe_Gesamt * 100, "0") & " %)"
                        Graf.DrawString(TextDisplay, FontKosten, BrushText, 133 - Graf.MeasureString(TextDisplay, FontKosten).Width, Pos_Y)
                    Else
                        TextDisplay = Format(Kat_Summen(j) / Summe_Gesamt * 100, "0") & " %"
                        Graf.DrawString(TextDisplay, FontKosten, BrushText, pos_X + 48 - Graf.MeasureString(TextDisplay, FontKosten).Width, Pos_Y)
                    End If

                    ' Rows are spaced two text lines apart.
                    Pos_Y += Graf.MeasureString("X", FontKosten).Height * 2
                Next
            End If
            'Wenn Säulendiagramm soll
        Else
            'Nullinie
            Graf.DrawLine(Stift_Hell, 10, 90, 125, 90) 'x1,y1,x2,y2
            If Summe_Oben > 0 Then
                Dim pos_X, pos_y As Single
                ' The first bar is centred at x 33, so it starts at 24.5; each later bar moves 23
                ' to the right (47.5, 70.5, 93.5).
                pos_X = 33 - (Breite_Balken / 2)
                For j = 0 To 3
                    'Text Zeichnen
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            Graf.DrawString(Kostenarten_De(j), FontKosten, BrushText, pos_X, 92)
                        Case "English"
                            Graf.DrawString(Kostenarten_Eng(j), FontKosten, BrushText, pos_X, 92)
                        Case Else
                            Graf.DrawString(Kostenarten_De(j), FontKosten, BrushText, pos_X, 92)
                    End Select
                    'Balken zeichnen
                    'einfärben der Säule
                    Pinsel_Colored.Color = Farben(j)
                    'Aus Anteil am Höchstwert die Höhe berechnen
                    pos_y = 90 - (Kat_Summen(j) / Summe_Oben) * (85 - Graf.MeasureString("X", FontTitel).Height - 10)
                    ' Bar height is its share of the largest category times the space above the
                    ' baseline minus a title line. With a title height of 3 there are 72 units, so
                    ' a category at half the maximum is 36 tall and starts at y 54.
                    Graf.FillRectangle(Pinsel_Colored, pos_X, pos_y, Breite_Balken, 90 - pos_y)
                    Graf.DrawRectangle(Stift_Hell, pos_X, pos_y, Breite_Balken, 90 - pos_y)
                    'Werte anzeigen
                    If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                        TextDisplay = Format(Kat_Summen(j), "0.00") & " " & "(" & Format(Kat_Summen(j) / Summe_Gesamt * 100, "0") & " %)"
                    Else
                        TextDisplay = Format(Kat_Summen(j) / Summe_Gesamt * 100, "0") & " %"
                    End If
                    ' The value label sits one text line plus 1 unit above the top of the bar.
                    Graf.DrawString(TextDisplay, FontKosten, BrushText, pos_X, pos_y - Graf.MeasureString("X", FontKosten).Height - 1)
                    pos_X = pos_X + 23
                Next
            End If
        End If
        ' All GDI objects created in this method are released here.
        Graf.Dispose() : Stift_Hell.Dispose() : Stift_Colored.Dispose() : FontTitel.Dispose() : FontKosten.Dispose() : BrushText.Dispose() : Pinsel_Colored.Dispose()
    End Sub

    ''' <summary>
    ''' Each repaint of the form redraws the chart, because output from CreateGraphics is lost when
    ''' the control repaints.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Zeichne_Diagramm()
    End Sub
End Class
