' Draws a month-total cost chart onto picGrafik from the four sums SummeTanken, SummeService,
' SummeFixKosten and SummeSonstiges of MonatsUebersicht, each converted by dividing by
' Optionen.StdWaehrung.Faktor. GrafikOptionen.Saeulendiagramm selects either a pie chart with a
' side legend or a bar chart over a baseline. All drawing uses a logical space 135 units wide and
' 100 high that is scaled to the box's pixel size, so every coordinate below is in those units.
' Titles and category labels follow Optionen.Sprache, and any value other than "English" falls
' back to German text.
Partial Public Class frmAuswertung

#Region " Windows Forms Designer generated code "

#End Region

#Region "  Subs   "

    Private Sub Zeichne_Monat_Gesamt()
        Dim j As Integer
        Dim Text As String
        Dim GesamtWert As Single = 0
        Dim MaxWert As Single = 0
        Dim Winkel As Single
        Dim Winkel_Offset As Single = 0
        Dim Pos_Y, BalkenStart As Single
        ' Bars are 17 units wide and placed 23 units apart, leaving a 6-unit gap between
        ' neighbours.
        Dim BalkenWidth As Single = 17
        ' Index order 0 to 3 is shared by Werte, Farben, Kostenarten_De and Kostenarten_Eng, so a
        ' value, its colour and its label always line up.
        Dim Werte(3) As Single
        Dim Farben(3) As Color
        Dim Pinsel_Schwarz As New SolidBrush(Color.Black)
        Dim Pinsel_Gray As New SolidBrush(Color.Gray)
        Dim Stift_Schwarz As New Pen(Color.Black, 0.1)
        Dim Stift_Kreis As New Pen(Color.Red, 0.5)
        ' A size of 2 would be tiny on its own, but the scale transform enlarges text together
        ' with the coordinates.
        Dim f_Zeichnen As Font = New Font("Microsoft Sans Serif", 2, FontStyle.Bold)
        Dim f_SaeulenBeschriftung As Font = New Font("Microsoft Sans Serif", 2)
        Dim grafik As Graphics

        ' Zuerst den Bildschirm löschen
        picGrafik.BackColor = GrafikOptionen.Farbe_Hintergrund_Gesamt
        ' Refresh repaints the box in the new background colour right away, which clears the
        ' previous chart before the new drawing starts.
        picGrafik.Refresh()

        ' Grafik erstellen
        grafik = picGrafik.CreateGraphics()

        ' Maßstab korrigieren
        grafik.ScaleTransform(picGrafik.Width / 135, picGrafik.Height / 100)

        ' und jetzt nur noch Text & Rest zeichnen
        Select Case Optionen.Sprache
            Case "Deutsch"
                grafik.DrawString("Übersicht aller Ausgaben", f_Zeichnen, Pinsel_Schwarz, 10, 5)
            Case "English"
                grafik.DrawString("Overview of all costs", f_Zeichnen, Pinsel_Schwarz, 10, 5)
            Case Else
                grafik.DrawString("Übersicht aller Ausgaben", f_Zeichnen, Pinsel_Schwarz, 10, 5)
        End Select
        ' If any sum is -1 or lower, no chart is drawn and only the title remains.
        If MonatsUebersicht.SummeTanken > -1 And MonatsUebersicht.SummeService > -1 And _
                    MonatsUebersicht.SummeFixKosten > -1 And MonatsUebersicht.SummeSonstiges > -1 Then
            Farben(0) = GrafikOptionen.Farbe_Saeule_Tanken
            Farben(1) = GrafikOptionen.Farbe_Saeule_Service
            Farben(2) = GrafikOptionen.Farbe_Saeule_FixeKosten
            Farben(3) = GrafikOptionen.Farbe_Saeule_Sonstiges
            GesamtWert = (MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + _
                            MonatsUebersicht.SummeFixKosten + MonatsUebersicht.SummeSonstiges) / Optionen.StdWaehrung.Faktor
            Werte(0) = MonatsUebersicht.SummeTanken / Optionen.StdWaehrung.Faktor
            Werte(1) = MonatsUebersicht.SummeService / Optionen.StdWaehrung.Faktor
            Werte(2) = MonatsUebersicht.SummeFixKosten / Optionen.StdWaehrung.Faktor
            Werte(3) = MonatsUebersicht.SummeSonstiges / Optionen.StdWaehrung.Faktor

            ' Ermitteln des größten Balkenwerts
            MaxWert = Werte(0)
            ' The largest value sets the bar scale, and a maximum of zero later suppresses both
            ' chart types.
            For j = 0 To 3
                If MaxWert < Werte(j) Then
                    MaxWert = Werte(j)
                End If
            Next
            If GrafikOptionen.Saeulendiagramm = False Then

                ' Kreisdiagramm
                If MaxWert > 0 Then
                    ' A maximum above zero means the total is nonzero here, so the percentage
                    ' divisions below do not divide by zero.
                    For j = 0 To 3
                        Pinsel_Gray.Color = Farben(j)
                        ' Angles accumulate, so each slice starts where the previous one ended;
                        ' with values 50, 30, 20, 0 the sweeps are 180, 108, 72 and 0 degrees,
                        ' starting from 0 degrees and drawn clockwise.
                        Winkel = Winkel_Offset + Werte(j) / GesamtWert * 360
                        grafik.FillPie(Pinsel_Gray, 10, 20, 60, 60, _
                                Winkel_Offset, Winkel - Winkel_Offset)
                        grafik.DrawPie(Stift_Schwarz, 10, 20, 60, 60, _
                                Winkel_Offset, Winkel - Winkel_Offset)
                        Winkel_Offset = Winkel
                    Next j

                    ' Legende
                    BalkenStart = 75
                    ' The legend sits right of the 60-unit pie (which spans x 10 to 70), with each
                    ' row's colour swatch at x 75.
                    Pos_Y = 20
                    For j = 0 To 3
                        Pinsel_Gray.Color = Farben(j)
                        grafik.FillRectangle(Pinsel_Gray, BalkenStart, Pos_Y, 10, 3.5F)
                        grafik.DrawRectangle(Stift_Schwarz, BalkenStart, Pos_Y, _
                                10, 3.5F)
                        Select Case Optionen.Sprache
                            Case "Deutsch"
                                grafik.DrawString(Kostenarten_De(j), f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                        BalkenStart + 12, Pos_Y)
                            Case "English"
                                grafik.DrawString(Kostenarten_Eng(j), f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                        BalkenStart + 12, Pos_Y)
                            Case Else
                                grafik.DrawString(Kostenarten_De(j), f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                        BalkenStart + 12, Pos_Y)
                        End Select
                        If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                            ' The amount is right-aligned to x 123 (BalkenStart + 48) by
                            ' subtracting its measured width, and the percentage is right-aligned
                            ' to x 133, just inside the 135-unit width.
                            Text = Format(Werte(j), "0.00") & " " & Optionen.StdWaehrung.Name
                            grafik.DrawString(Text, f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                    BalkenStart + 48 - grafik.MeasureString(Text, f_SaeulenBeschriftung).Width, Pos_Y)
                            Text = " (" & Format(Werte(j) / GesamtWert * 100, "0") & _
                                    " %)"
                            grafik.DrawString(Text, f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                    133 - grafik.MeasureString(Text, f_SaeulenBeschriftung).Width, Pos_Y)
                        Else
                            ' Percentages are rounded to whole numbers, so the four shown may not
                            ' add up to exactly 100.
                            Text = Format(Werte(j) / GesamtWert * 100, "0") & " %"
                            grafik.DrawString(Text, f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                    BalkenStart + 48 - grafik.MeasureString(Text, f_SaeulenBeschriftung).Width, Pos_Y)

                        End If
                        ' Rows advance by twice the height of one text line.
                        Pos_Y = Pos_Y + grafik.MeasureString("X", f_SaeulenBeschriftung).Height * 2
                    Next j
                End If
            Else

                ' Balkendiagramm
                grafik.DrawLine(Stift_Schwarz, 10, 90, 125, 90)
                If MaxWert > 0 Then
                    ' The first bar's left edge is 33 - 8.5 = 24.5, centring it at x 33; the later
                    ' bars start at 47.5, 70.5 and 93.5, so the last one ends at 110.5, inside the
                    ' 10 to 125 baseline.
                    BalkenStart = 33.0 - (BalkenWidth / 2)
                    For j = 0 To 3
                        Select Case Optionen.Sprache
                            Case "Deutsch"
                                grafik.DrawString(Kostenarten_De(j), f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                        BalkenStart, 92)
                            Case "English"
                                grafik.DrawString(Kostenarten_Eng(j), f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                        BalkenStart, 92)
                            Case Else
                                grafik.DrawString(Kostenarten_De(j), f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                        BalkenStart, 92)
                        End Select

                        Pinsel_Gray.Color = Farben(j)
                        ' The largest bar rises from the baseline at y 90 by 85 minus the title
                        ' font height minus 10; for example, with a text height of 3 that span is
                        ' 72, so a bar at half of MaxWert gets its top at y 54.
                        Pos_Y = 90 - (Werte(j) / MaxWert * (85 - grafik.MeasureString("X", f_Zeichnen).Height - 10))
                        grafik.FillRectangle(Pinsel_Gray, BalkenStart, Pos_Y, BalkenWidth, 90 - Pos_Y)
                        grafik.DrawRectangle(Stift_Schwarz, BalkenStart, Pos_Y, BalkenWidth, 90 - Pos_Y)
                        If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                            Text = Format(Werte(j), "0.00") & " (" & Format(Werte(j) / GesamtWert * 100, _
                                    "0") & " %)"
                        Else
                            Text = Format(Werte(j) / GesamtWert * 100, "0") & " %"
                        End If
                        ' The value label sits one text line plus 1 unit above the bar top,
                        ' aligned to the bar's left edge.
                        grafik.DrawString(Text, f_SaeulenBeschriftung, Pinsel_Schwarz, _
                                BalkenStart, Pos_Y - grafik.MeasureString("X", _
                                f_SaeulenBeschriftung).Height - 1)
                        BalkenStart = BalkenStart + 23.0
                    Next
                End If
            End If
        End If
        ' Every GDI object made in this method is released here, including the Graphics from
        ' CreateGraphics.
        grafik.Dispose() : Stift_Schwarz.Dispose() : Stift_Kreis.Dispose() : f_Zeichnen.Dispose() : f_SaeulenBeschriftung.Dispose() : Pinsel_Schwarz.Dispose() : Pinsel_Gray.Dispose()
    End Sub

#End Region

End Class
