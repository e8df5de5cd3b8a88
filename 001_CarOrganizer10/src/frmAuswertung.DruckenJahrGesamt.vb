' Prints one page that summarises a year's costs in four categories: a title, a pie chart of each
' category's share, and a legend with each category's amount in the default currency, its
' percentage and the total. Twelve monthly entries are read from mdlDateiInOut.JahresUebersicht.
' Colours come from GrafikOptionen, and the language and currency come from Optionen. All
' positions and sizes are fractions of Rahmen, so the layout scales with the area passed in. If
' any monthly sum is -1 or less, only the title is drawn.
Imports System.Drawing.Printing

Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rahmen is the area to draw into, and sender is not used. The pens, brushes and fonts created
    ''' below are disposed on both the early exit and the normal end.
    ''' </summary>
    Private Sub Drucken_Jahr_Gesamt(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Rahmen As Rectangle)

        ' Category totals, indexed 0 fuel, 1 service, 2 fixed costs, 3 other. Farbe and the
        ' Kostenarten arrays use the same order.
        Dim Absolut(3) As Single
        Dim SummeAbsolut As Single = 0
        Dim SummeWaehrung As Single
        Dim SummeWinkel As Single = 0
        Dim WinkelNeu As Single
        Dim i As Integer
        Dim AbsCord_x, AbsCord_y As Single
        Dim SizeF As System.Drawing.SizeF
        Dim Farbe(3) As Color
        Dim OptionenPen As New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim OptionenFont_Titel As New System.Drawing.Font("Arial", 14, FontStyle.Bold)
        Dim OptionenFont As New System.Drawing.Font("Arial", 12)
        Dim OptionenFont_Bold As New System.Drawing.Font("Arial", 12, FontStyle.Bold)
        Dim OptionenBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim OptionenBrush_Saeule As New System.Drawing.SolidBrush(System.Drawing.Color.Gray)

        Dim Grafik As System.Drawing.Graphics = e.Graphics

        'Überschrift:
        Select Case mdlDateiInOut.Optionen.Sprache
            Case "Deutsch"
                ' The title is placed 5% of the width in from the left and 5% of the height down
                ' from the top.
                Grafik.DrawString("Übersicht aller Ausgaben", OptionenFont_Titel, OptionenBrush, Rahmen.Left + (Rahmen.Width * 0.05), Rahmen.Top + (Rahmen.Height * 0.05))
            Case "English"
                Grafik.DrawString("Overview of all costs", OptionenFont_Titel, OptionenBrush, Rahmen.Left + (Rahmen.Width * 0.05), Rahmen.Top + (Rahmen.Height * 0.05))
            ' Any other language setting falls back to the German text, as the legend and sum
            ' labels below also do.
            Case Else
                Grafik.DrawString("Übersicht aller Ausgaben", OptionenFont_Titel, OptionenBrush, Rahmen.Left + (Rahmen.Width * 0.05), Rahmen.Top + (Rahmen.Height * 0.05))
        End Select

        '============================================================================
        ' Die Absoluten Werte in die Array übertragen.
        Farbe(0) = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_KraftstVerbr
        Farbe(1) = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Service
        Farbe(2) = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_FixeKosten
        Farbe(3) = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Sonstiges

        ' Each of the twelve months adds its four sums to the grand total and to the matching
        ' category total.
        For i = 0 To 11
            ' One sum of -1 or less in any category of any month stops the whole printout after
            ' the title, even if earlier months were already added.
            If mdlDateiInOut.JahresUebersicht(i).SummeTanken > -1 And _
                mdlDateiInOut.JahresUebersicht(i).SummeService > -1 And _
                mdlDateiInOut.JahresUebersicht(i).SummeFixKosten > -1 And _
                mdlDateiInOut.JahresUebersicht(i).SummeSonstiges > -1 Then

                SummeAbsolut = SummeAbsolut + mdlDateiInOut.JahresUebersicht(i).SummeTanken + _
                                               mdlDateiInOut.JahresUebersicht(i).SummeService + _
                                               mdlDateiInOut.JahresUebersicht(i).SummeFixKosten + _
                                               mdlDateiInOut.JahresUebersicht(i).SummeSonstiges

                Absolut(0) = Absolut(0) + mdlDateiInOut.JahresUebersicht(i).SummeTanken
                Absolut(1) = Absolut(1) + mdlDateiInOut.JahresUebersicht(i).SummeService
                Absolut(2) = Absolut(2) + mdlDateiInOut.JahresUebersicht(i).SummeFixKosten
                Absolut(3) = Absolut(3) + mdlDateiInOut.JahresUebersicht(i).SummeSonstiges
            Else
                ' The objects are disposed here because Exit Sub skips the disposal at the end of
                ' the method.
                OptionenPen.Dispose() : OptionenFont_Titel.Dispose() : OptionenFont.Dispose() : OptionenFont_Bold.Dispose() : OptionenBrush.Dispose() : OptionenBrush_Saeule.Dispose()
                Exit Sub
            End If
        Next

        ' Werte entsprechend der Währung umrechnen
        Absolut(0) = Absolut(0) / mdlDateiInOut.Optionen.StdWaehrung.Faktor
        Absolut(1) = Absolut(1) / mdlDateiInOut.Optionen.StdWaehrung.Faktor
        Absolut(2) = Absolut(2) / mdlDateiInOut.Optionen.StdWaehrung.Faktor
        Absolut(3) = Absolut(3) / mdlDateiInOut.Optionen.StdWaehrung.Faktor
        ' Amounts are divided by the currency factor, so a stored total of 300 with Faktor 1.5
        ' prints as 200. SummeWaehrung is the grand total in the same currency, so Absolut(i) /
        ' SummeWaehrung gives each category's share.
        SummeWaehrung = SummeAbsolut / mdlDateiInOut.Optionen.StdWaehrung.Faktor
        '============================================================================


        '============================================================================
        'Kreisdiagramm zeichnen:
        For i = 0 To 3
            'Säulenfarbe einstellen
            OptionenBrush_Saeule.Color = Farbe(i)

            'Absoluten Wert in Winkel umrechnen und aufaddieren:
            WinkelNeu = SummeWinkel + Absolut(i) / SummeWaehrung * 360

            'Sektor zeichnen:
            Grafik.FillPie(OptionenBrush_Saeule, Rahmen.Left + (Rahmen.Width * 0.05F), Rahmen.Top + (Rahmen.Height * 0.2F), Rahmen.Height * 0.7F, Rahmen.Height * 0.7F, SummeWinkel, WinkelNeu - SummeWinkel)
            ' The pie's bounding box is a square with sides of 70% of Rahmen.Height, placed 5% in
            ' and 20% down, so the pie stays a circle whatever the page proportions. The outline
            ' is drawn over the filled sector with the same angles.
            Grafik.DrawPie(OptionenPen, Rahmen.Left + (Rahmen.Width * 0.05F), Rahmen.Top + (Rahmen.Height * 0.2F), Rahmen.Height * 0.7F, Rahmen.Height * 0.7F, SummeWinkel, WinkelNeu - SummeWinkel)

            ' The end angle carries over as the next start angle, so the sectors join. For shares
            ' of 50%, 25%, 25% and 0%, the sectors run 0–180, 180–270 and 270–360, and the last
            ' sector sweeps 0 degrees.
            SummeWinkel = WinkelNeu
        Next
        '============================================================================


        '============================================================================
        ' Balkendiagramm zeichnen
        AbsCord_x = Rahmen.Left + (Rahmen.Width * 0.46)
        ' The legend starts at 46% of the width, to the right of the pie, and at 30% of the
        ' height.
        AbsCord_y = Rahmen.Top + (Rahmen.Height * 0.3)

        ' Each row has a colour swatch, the category name at +7% of the width, and the amount with
        ' its percentage at +26%.
        For i = 0 To 3
            OptionenBrush_Saeule.Color = Farbe(i)

            'Den Balken zeichnen
            Grafik.FillRectangle(OptionenBrush_Saeule, AbsCord_x, AbsCord_y, Rahmen.Width * 0.05F, Rahmen.Height * 0.03F)
            Grafik.DrawRectangle(OptionenPen, AbsCord_x, AbsCord_y, Rahmen.Width * 0.05F, Rahmen.Height * 0.03F)

            'Die Beschriftung für den Balken schreiben
            Select Case mdlDateiInOut.Optionen.Sprache
                Case "Deutsch"
                    ' The names are picked by the same index i as the colours, so both name arrays
                    ' need at least four entries in the category order.
                    Grafik.DrawString(mdlDateiInOut.Kostenarten_De(i), OptionenFont, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.07), AbsCord_y)
                Case "English"
                    Grafik.DrawString(mdlDateiInOut.Kostenarten_Eng(i), OptionenFont, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.07), AbsCord_y)
                Case Else
                    Grafik.DrawString(mdlDateiInOut.Kostenarten_De(i), OptionenFont, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.07), AbsCord_y)
            End Select

            'Die Werte schreiben
            Grafik.DrawString(Format(Absolut(i), "0.00") + " " + mdlDateiInOut.Optionen.StdWaehrung.Name + " (" + Format((Absolut(i) / SummeWaehrung) * 100, "0") + " %)", OptionenFont, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.26), AbsCord_y)

            ' Percentages are rounded to whole numbers, so three equal thirds print 33 % each.
            ' Each row moves down by twice the measured height of one line of text.
            AbsCord_y = AbsCord_y + Grafik.MeasureString("X", OptionenFont).Height * 2
        Next

        'Eine Trennlinie:
        Grafik.DrawLine(OptionenPen, AbsCord_x, AbsCord_y, AbsCord_x + (Rahmen.Width * 0.5F), AbsCord_y)
        ' After the separator line, a gap of one line of text is left before the sum row.
        AbsCord_y = AbsCord_y + Grafik.MeasureString("X", OptionenFont).Height

        'Summe
        'Beschriftung
        Select Case mdlDateiInOut.Optionen.Sprache
            Case "Deutsch"
                Grafik.DrawString("Summe:", OptionenFont_Bold, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.07), AbsCord_y)
            Case "English"
                Grafik.DrawString("Sum:", OptionenFont_Bold, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.07), AbsCord_y)
            Case Else
                ' The total printed beside this label is SummeAbsolut divided by the same factor,
                ' so it equals SummeWaehrung.
                Grafik.DrawString("Summe:", OptionenFont_Bold, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.07), AbsCord_y)
        End Select

        'Wert
        Grafik.DrawString(Format(SummeAbsolut / mdlDateiInOut.Optionen.StdWaehrung.Faktor, "0.00") + " " + mdlDateiInOut.Optionen.StdWaehrung.Name, OptionenFont_Bold, OptionenBrush, AbsCord_x + (Rahmen.Width * 0.26), AbsCord_y)
        '============================================================================

        OptionenPen.Dispose() : OptionenFont_Titel.Dispose() : OptionenFont.Dispose() : OptionenFont_Bold.Dispose() : OptionenBrush.Dispose() : OptionenBrush_Saeule.Dispose()
    End Sub

End Class
