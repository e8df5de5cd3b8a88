' Prints one page of a cost evaluation that splits total spending into four cost categories, drawn
' on the Graphics of a PrintPageEventArgs inside a given frame rectangle. Drucken_Monat_Gesamt
' takes its four sums from MonatsUebersicht. Drucken_Jahr_Gesamt adds up the twelve entries of
' JahresUebersicht first. Both convert the amounts by Optionen.StdWaehrung.Faktor and print a
' heading in the language set in Optionen.Sprache. GrafikOptionen.Saeulendiagramm then selects
' either a pie chart with a legend and total, or a bar chart scaled to the largest category.
' Colours, category labels and the show-values switch come from GrafikOptionen and the
' Kostenarten_De/Kostenarten_Eng arrays, indexed 0 to 3 in the same order as the sums.
Imports CarOrganizer_1._1.mdlDateiInOut
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region "Drucken_Gesamt"

    ''' <summary>
    ''' Draws the monthly total page; every position and size is a fraction of Rahmen, so the layout
    ''' scales with whatever frame the caller passes. Only the heading is printed if any of the four
    ''' monthly sums is -1 or lower, or if all sums are zero or less.
    ''' </summary>
    Private Sub Drucken_Monat_Gesamt(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Rahmen As Rectangle)

        Dim maxHoehe, winkelInGrad, aktY, Startwinkel, Summe As Single
        Dim summen_art(3) As Single
        Dim strProzent As String
        Dim aktX As Single
        Dim i As Integer
        Dim ausgefuellteFarben() As Color
        Dim pinsel As SolidBrush
        Dim pinselFuellen As SolidBrush
        Dim stift As Pen
        Dim schr, schrBold, schrUeberschrift As Font
        Dim grafik As Graphics
        ' Left and right margins are each 5 % of the frame width; dicke_ holds the bar width and
        ' is only set in the bar-chart branch.
        Dim linkerRand, rechterRand, dicke_ As Single
        Summe = 0
        maxHoehe = 0
        ' The pen, brushes and fonts created here are disposed at the end; the Graphics belongs to
        ' the print event and is not disposed.
        stift = New Pen(Color.Black)

        schrUeberschrift = New Font("Arial", 14, FontStyle.Bold)
        schr = New Font("Arial", 12)
        schrBold = New Font("Arial", 12, FontStyle.Bold)
        pinsel = New SolidBrush(Color.Black)
        pinselFuellen = New SolidBrush(Color.Gray)
        grafik = e.Graphics

        linkerRand = Rahmen.Width * 0.05
        rechterRand = Rahmen.Width * 0.05

        ' Four colour slots, indices 0 to 3, in the same order as summen_art and the category
        ' labels.
        ReDim ausgefuellteFarben(3)
        '----------------------------------------------------------------------------------------------
        Select Case Optionen.Sprache
            ' Only "Deutsch" and "English" are recognised; any other setting falls back to the
            ' German text.
            Case "Deutsch"

                grafik.DrawString("Übersicht aller Ausgaben", schrUeberschrift, pinsel, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)

            Case "English"
                grafik.DrawString("Overview of all costs", schrUeberschrift, pinsel, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)

            Case Else
                grafik.DrawString("Übersicht aller Ausgaben", schrUeberschrift, pinsel, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
        End Select


        '----------------------------------------------------------------------------------------------


        If MonatsUebersicht.SummeTanken > -1 And MonatsUebersicht.SummeService > -1 And MonatsUebersicht.SummeFixKosten > -1 And MonatsUebersicht.SummeSonstiges > -1 Then

            ' Reached only when all four sums are greater than -1.
            ausgefuellteFarben(0) = GrafikOptionen.Farbe_Saeule_Tanken
            ausgefuellteFarben(1) = GrafikOptionen.Farbe_Saeule_Service
            ausgefuellteFarben(2) = GrafikOptionen.Farbe_Saeule_FixeKosten
            ausgefuellteFarben(3) = GrafikOptionen.Farbe_Saeule_Sonstiges

            ' Summe and the four parts are divided by the currency factor.
            Summe = (MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + MonatsUebersicht.SummeFixKosten + MonatsUebersicht.SummeSonstiges) / Optionen.StdWaehrung.Faktor
            ' Index 0 is fuel, 1 service, 2 fixed costs, 3 other, matching the colours above.
            summen_art(0) = (MonatsUebersicht.SummeTanken / Optionen.StdWaehrung.Faktor)
            summen_art(1) = (MonatsUebersicht.SummeService / Optionen.StdWaehrung.Faktor)
            summen_art(2) = (MonatsUebersicht.SummeFixKosten / Optionen.StdWaehrung.Faktor)
            summen_art(3) = (MonatsUebersicht.SummeSonstiges / Optionen.StdWaehrung.Faktor)

            ' The largest converted category scales the bars and, when it is not above zero,
            ' suppresses both chart types; in the bar branch this keeps summen_art(i) / maxHoehe
            ' from dividing by zero.
            maxHoehe = summen_art(0)
            For i = 0 To 3
                If maxHoehe < summen_art(i) Then
                    maxHoehe = summen_art(i)
                End If
            Next
            If GrafikOptionen.Saeulendiagramm = False Then
                If maxHoehe > 0 Then

                    For i = 0 To 3
                        pinselFuellen.Color = ausgefuellteFarben(i)
                        ' Startwinkel starts at 0, the default of a local Single, and GDI+
                        ' measures angles clockwise from the positive x axis. For sums 50, 30, 20,
                        ' 0 (Summe 100) the slices run 0 to 180, 180 to 288 and 288 to 360, and
                        ' the last one has a sweep of 0.
                        winkelInGrad = Startwinkel + ((summen_art(i) / Summe) * 360)
                        ' The pie is a circle of diameter 70 % of the frame height, placed 5 % in
                        ' from the left and 20 % down. Its sweep is the new end angle minus the
                        ' previous one.
                        grafik.FillPie(pinselFuellen, CSng(Rahmen.Left + Rahmen.Width * 0.05), CSng(Rahmen.Top + Rahmen.Height * 0.2), CSng(Rahmen.Height * 0.7), CSng(Rahmen.Height * 0.7), Startwinkel, winkelInGrad - Startwinkel)
                        grafik.DrawPie(stift, CSng(Rahmen.Left + Rahmen.Width * 0.05), CSng(Rahmen.Top + Rahmen.Height * 0.2), CSng(Rahmen.Height * 0.7), CSng(Rahmen.Height * 0.7), Startwinkel, winkelInGrad - Startwinkel)
                        ' Carrying the end angle forward makes each slice start where the previous
                        ' one ended.
                        Startwinkel = winkelInGrad
                    Next
                    ' The legend starts at 46 % of the frame width and 30 % of its height, to the
                    ' right of the pie.
                    aktX = Rahmen.Left + Rahmen.Width * 0.46

                    aktY = Rahmen.Top + Rahmen.Height * 0.3

                    For i = 0 To 3
                        pinselFuellen.Color = ausgefuellteFarben(i)
                        ' The colour swatch is 5 % of the frame wide and 3 % high; the label
                        ' follows 7 % of the width further right.
                        grafik.FillRectangle(pinselFuellen, aktX, aktY, CSng(Rahmen.Width * 0.05), CSng(Rahmen.Height * 0.03))
                        grafik.DrawRectangle(stift, aktX, aktY, CSng(Rahmen.Width * 0.05), CSng(Rahmen.Height * 0.03))

                        Select Case Optionen.Sprache
                            Case "Deutsch"
                                grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                            Case "English"
                                grafik.DrawString(Kostenarten_Eng(i), schr, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                            Case Else
                                grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                        End Select

                        If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                            ' The amount is right-aligned at 33 % of the width by subtracting its
                            ' measured text width. The currency name and share are then
                            ' left-aligned at 34 %, so the numbers line up in a column.
                            grafik.DrawString(Format(summen_art(i), "0.00"), schr, pinsel, aktX + Rahmen.Width * 0.33 - grafik.MeasureString(Format(summen_art(i), "0.00"), schr).Width, aktY)
                            grafik.DrawString(Optionen.StdWaehrung.Name & " (" & Format((summen_art(i) / Summe) * 100, "0") & " %)", schr, pinsel, aktX + Rahmen.Width * 0.34, aktY)
                        Else
                            ' Without amounts only the share is printed, rounded to whole percent,
                            ' so the four shown percentages need not add up to exactly 100.
                            grafik.DrawString(Format((summen_art(i) / Summe) * 100, "0") & " %", schr, pinsel, aktX + Rahmen.Width * 0.34, aktY)

                        End If
                        ' Each legend row moves down by twice the height of one line of text.
                        aktY += grafik.MeasureString("X", schr).Height * 2
                    Next

                    ' A rule half the frame width long separates the rows from the total, which
                    ' sits one text line below it.
                    grafik.DrawLine(stift, aktX, aktY, CSng(aktX + Rahmen.Width * 0.5), aktY)
                    aktY += grafik.MeasureString("X", schr).Height

                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            grafik.DrawString("Summe:", schrBold, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                        Case "English"
                            grafik.DrawString("Sum:", schrBold, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                        Case Else
                            grafik.DrawString("Summe:", schrBold, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                    End Select
                    ' The total uses the same right-aligned column at 33 % as the category
                    ' amounts.
                    grafik.DrawString(Format(Summe, "0.00"), schrBold, pinsel, aktX + Rahmen.Width * 0.33 - grafik.MeasureString(Format(Summe, "0.00"), schrBold).Width, aktY)
                    grafik.DrawString(Optionen.StdWaehrung.Name, schrBold, pinsel, aktX + Rahmen.Width * 0.34, aktY)
                End If
            Else
                If maxHoehe > 0 Then
                    ' Each bar is 15 % of the width between the margins. For a frame 1000 wide the
                    ' inner width is 900, so bars are 135 wide.
                    dicke_ = (Rahmen.Width - linkerRand - rechterRand) * 0.15

                    ' The baseline lies at 90 % of the frame height and spans the inner width.
                    grafik.DrawLine(stift, Rahmen.Left + linkerRand, CSng(Rahmen.Top + Rahmen.Height * 0.9), Rahmen.Right - rechterRand, CSng(Rahmen.Top + Rahmen.Height * 0.9))

                    ' The inner width is divided into five steps and the bars are centred on steps
                    ' 1 to 4. With width 1000 the first bar starts at 50 + 180 − 67.5 = 162.5, and
                    ' the following ones at 342.5, 522.5 and 702.5.
                    aktX = Rahmen.Left + linkerRand + (Rahmen.Width - linkerRand - rechterRand) / 5 - dicke_ / 2
                    For i = 0 To 3
                        Select Case Optionen.Sprache
                            Case "Deutsch"
                                ' Category names are printed under each bar at 92 % of the frame
                                ' height, starting at the bar's left edge.
                                grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX, Rahmen.Top + Rahmen.Height * 0.92)
                            Case "English"
                                grafik.DrawString(Kostenarten_Eng(i), schr, pinsel, aktX, Rahmen.Top + Rahmen.Height * 0.92)
                            Case Else
                                grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX, Rahmen.Top + Rahmen.Height * 0.92)
                        End Select

                        pinselFuellen.Color = ausgefuellteFarben(i)
                        ' The tallest bar reaches 0.85H − heading height − 0.1H above the
                        ' baseline, where H is the frame height. With H = 1000 and a heading 25
                        ' high that is 725, and a category at half the maximum gets 362.5.
                        aktY = Rahmen.Top + Rahmen.Height * 0.9 - (summen_art(i) / maxHoehe) * (Rahmen.Height * 0.85 - grafik.MeasureString("X", schrUeberschrift).Height - (Rahmen.Height * 0.1))
                        ' The rectangle height is the distance from the bar top down to the
                        ' baseline, so bars grow upward.
                        grafik.FillRectangle(pinselFuellen, aktX, aktY, dicke_, CSng(Rahmen.Top + Rahmen.Height * 0.9 - aktY))
                        grafik.DrawRectangle(stift, aktX, aktY, dicke_, CSng(Rahmen.Top + Rahmen.Height * 0.9 - aktY))


                        If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                            strProzent = Format(summen_art(i), "0.00") & " (" & Format((summen_art(i) / Summe) * 100, "0") & " %)"
                        Else
                            strProzent = Format(((summen_art(i) / Summe) * 100), "0") & " %"
                        End If
                        ' The value label sits one text line plus 1 % of the frame height above
                        ' the bar top.
                        grafik.DrawString(strProzent, schr, pinsel, aktX, aktY - grafik.MeasureString("X", schr).Height - (Rahmen.Height * 0.01))
                        ' Advance by one fifth of the inner width, the same step used to centre
                        ' the first bar.
                        aktX += (Rahmen.Width - linkerRand - rechterRand) / 5

                    Next
                End If
            End If
        End If
        ' Runs on every path through the routine, including when nothing but the heading was
        ' drawn.
        stift.Dispose() : schrUeberschrift.Dispose() : schr.Dispose() : schrBold.Dispose() : pinsel.Dispose() : pinselFuellen.Dispose()
    End Sub

#End Region

#Region "Drucken Jahresübersicht Gesamt"

    ''' <summary>
    ''' Draws the yearly total page with the same layout as the monthly routine, but the four
    ''' category sums are accumulated over twelve monthly entries before drawing. If any month has a
    ''' sum of -1 or lower, the routine stops after the heading.
    ''' </summary>
    Private Sub Drucken_Jahr_Gesamt(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Rahmen As Rectangle)
        Dim maxHoehe, winkelInGrad, aktY, Startwinkel, Summe As Single
        Dim summen_art(3) As Single
        Dim strProzent As String
        Dim aktX As Single
        Dim i As Integer
        Dim ausgefuellteFarben() As Color
        Dim pinsel As SolidBrush
        Dim pinselFuellen As SolidBrush
        Dim stift As Pen
        Dim schr, schrBold, schrUeberschrift As Font
        Dim grafik As Graphics
        Dim linkerRand, rechterRand, dicke_ As Single
        Summe = 0
        maxHoehe = 0
        stift = New Pen(Color.Black)

        schrUeberschrift = New Font("Arial", 14, FontStyle.Bold)
        schr = New Font("Arial", 12)
        schrBold = New Font("Arial", 12, FontStyle.Bold)
        pinsel = New SolidBrush(Color.Black)
        pinselFuellen = New SolidBrush(Color.Gray)
        grafik = e.Graphics

        linkerRand = Rahmen.Width * 0.05
        rechterRand = Rahmen.Width * 0.05

        ' Four colour slots in the same category order as summen_art.
        ReDim ausgefuellteFarben(3)

        '----------------------------------------------------------------------------------------------
        Select Case Optionen.Sprache
            ' As in the monthly page, an unknown language setting falls back to German.
            Case "Deutsch"
                grafik.DrawString("Übersicht aller Ausgaben", schrUeberschrift, pinsel, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)


            Case "English"
                grafik.DrawString("Overview of all costs", schrUeberschrift, pinsel, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)

            Case Else
                grafik.DrawString("Übersicht aller Ausgaben", schrUeberschrift, pinsel, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
        End Select

        '----------------------------------------------------------------------------------------------
        ausgefuellteFarben(0) = GrafikOptionen.Farbe_Saeule_Tanken
        ' Colours are filled before the totals are checked, so they are ready for both chart
        ' types.
        ausgefuellteFarben(1) = GrafikOptionen.Farbe_Saeule_Service
        ausgefuellteFarben(2) = GrafikOptionen.Farbe_Saeule_FixeKosten
        ausgefuellteFarben(3) = GrafikOptionen.Farbe_Saeule_Sonstiges

        ' Indices 0 to 11 cover the twelve monthly entries; summen_art and Summe start at zero and
        ' grow in raw, unconverted units.
        For i = 0 To 11
            ' All four sums of the month must be greater than -1 for the month to count.
            If JahresUebersicht(i).SummeTanken > -1 And JahresUebersicht(i).SummeService > -1 And JahresUebersicht(i).SummeFixKosten > -1 And JahresUebersicht(i).SummeSonstiges > -1 Then

                ' The total is built in the same loop as the four category sums, so it always
                ' equals their sum before conversion.
                Summe = Summe + JahresUebersicht(i).SummeTanken + JahresUebersicht(i).SummeService + JahresUebersicht(i).SummeFixKosten + JahresUebersicht(i).SummeSonstiges
                summen_art(0) = summen_art(0) + (JahresUebersicht(i).SummeTanken)
                summen_art(1) = summen_art(1) + (JahresUebersicht(i).SummeService)
                summen_art(2) = summen_art(2) + (JahresUebersicht(i).SummeFixKosten)
                summen_art(3) = summen_art(3) + (JahresUebersicht(i).SummeSonstiges)
            Else
                ' An invalid month ends the routine with only the heading printed, so the drawing
                ' objects are released here before the early exit.
                stift.Dispose() : schrUeberschrift.Dispose() : schr.Dispose() : schrBold.Dispose() : pinsel.Dispose() : pinselFuellen.Dispose()
                Exit Sub
            End If
        Next
        ' Conversion happens once on the yearly totals rather than per month; dividing the sums
        ' and the total by the same factor leaves the percentage shares unchanged.
        summen_art(0) = summen_art(0) / Optionen.StdWaehrung.Faktor
        summen_art(1) = summen_art(1) / Optionen.StdWaehrung.Faktor
        summen_art(2) = summen_art(2) / Optionen.StdWaehrung.Faktor
        summen_art(3) = summen_art(3) / Optionen.StdWaehrung.Faktor
        Summe /= Optionen.StdWaehrung.Faktor

        ' The largest yearly category scales the bars and guards both charts against an all-zero
        ' year.
        maxHoehe = summen_art(0)
        For i = 0 To 3
            If maxHoehe < summen_art(i) Then
                maxHoehe = summen_art(i)
            End If
        Next
        If GrafikOptionen.Saeulendiagramm = False Then
            If maxHoehe > 0 Then

                For i = 0 To 3
                    pinselFuellen.Color = ausgefuellteFarben(i)
                    ' Same angle accumulation as the monthly pie: each slice's sweep is its share
                    ' of the yearly total times 360 degrees.
                    winkelInGrad = Startwinkel + ((summen_art(i) / Summe) * 360)
                    grafik.FillPie(pinselFuellen, CSng(Rahmen.Left + Rahmen.Width * 0.05), CSng(Rahmen.Top + Rahmen.Height * 0.2), CSng(Rahmen.Height * 0.7), CSng(Rahmen.Height * 0.7), Startwinkel, winkelInGrad - Startwinkel)
                    grafik.DrawPie(stift, CSng(Rahmen.Left + Rahmen.Width * 0.05), CSng(Rahmen.Top + Rahmen.Height * 0.2), CSng(Rahmen.Height * 0.7), CSng(Rahmen.Height * 0.7), Startwinkel, winkelInGrad - Startwinkel)
                    Startwinkel = winkelInGrad
                Next
                ' Legend rows, the amount column right-aligned at 33 % and the total line follow
                ' the monthly layout exactly.
                aktX = Rahmen.Left + Rahmen.Width * 0.46

                aktY = Rahmen.Top + Rahmen.Height * 0.3

                For i = 0 To 3
                    pinselFuellen.Color = ausgefuellteFarben(i)
                    grafik.FillRectangle(pinselFuellen, aktX, aktY, CSng(Rahmen.Width * 0.05), CSng(Rahmen.Height * 0.03))
                    grafik.DrawRectangle(stift, aktX, aktY, CSng(Rahmen.Width * 0.05), CSng(Rahmen.Height * 0.03))

                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                        Case "English"
                            grafik.DrawString(Kostenarten_Eng(i), schr, pinsel, aktX + Rahmen.Width * 0.07, aktY)

                        Case Else
                            grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                    End Select

                    If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                        grafik.DrawString(Format(summen_art(i), "0.00"), schr, pinsel, aktX + Rahmen.Width * 0.33 - grafik.MeasureString(Format(summen_art(i), "0.00"), schr).Width, aktY)
                        grafik.DrawString(Optionen.StdWaehrung.Name & " (" & Format((summen_art(i) / Summe) * 100, "0") & " %)", schr, pinsel, aktX + Rahmen.Width * 0.34, aktY)
                    Else
                        grafik.DrawString(Format((summen_art(i) / Summe) * 100, "0") & " %", schr, pinsel, aktX + Rahmen.Width * 0.34, aktY)

                    End If
                    aktY += grafik.MeasureString("X", schr).Height * 2
                Next

                grafik.DrawLine(stift, aktX, aktY, CSng(aktX + Rahmen.Width * 0.5), aktY)
                aktY += grafik.MeasureString("X", schr).Height

                Select Case Optionen.Sprache
                    Case "Deutsch"
                        grafik.DrawString("Summe:", schrBold, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                    Case "English"
                        grafik.DrawString("Sum:", schrBold, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                    Case Else
                        grafik.DrawString("Summe:", schrBold, pinsel, aktX + Rahmen.Width * 0.07, aktY)
                End Select
                grafik.DrawString(Format(Summe, "0.00"), schrBold, pinsel, aktX + Rahmen.Width * 0.33 - grafik.MeasureString(Format(Summe, "0.00"), schrBold).Width, aktY)
                grafik.DrawString(Optionen.StdWaehrung.Name, schrBold, pinsel, aktX + Rahmen.Width * 0.34, aktY)

            End If
        Else
            If maxHoehe > 0 Then
                ' Bar width, baseline and the spacing of one fifth of the inner width are the same
                ' as on the monthly page.
                dicke_ = (Rahmen.Width - linkerRand - rechterRand) * 0.15

                grafik.DrawLine(stift, Rahmen.Left + linkerRand, CSng(Rahmen.Top + Rahmen.Height * 0.9), Rahmen.Right - rechterRand, CSng(Rahmen.Top + Rahmen.Height * 0.9))

                aktX = Rahmen.Left + linkerRand + (Rahmen.Width - linkerRand - rechterRand) / 5 - dicke_ / 2
                For i = 0 To 3
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX, Rahmen.Top + Rahmen.Height * 0.92)
                        Case "English"
                            grafik.DrawString(Kostenarten_Eng(i), schr, pinsel, aktX, Rahmen.Top + Rahmen.Height * 0.92)
                        Case Else
                            grafik.DrawString(Kostenarten_De(i), schr, pinsel, aktX, Rahmen.Top + Rahmen.Height * 0.92)
                    End Select

                    pinselFuellen.Color = ausgefuellteFarben(i)
                    ' Bar heights are relative to the largest yearly category, which therefore
                    ' reaches the full available height.
                    aktY = Rahmen.Top + Rahmen.Height * 0.9 - (summen_art(i) / maxHoehe) * (Rahmen.Height * 0.85 - grafik.MeasureString("X", schrUeberschrift).Height - (Rahmen.Height * 0.1))
                    grafik.FillRectangle(pinselFuellen, aktX, aktY, dicke_, CSng(Rahmen.Top + Rahmen.Height * 0.9 - aktY))
                    grafik.DrawRectangle(stift, aktX, aktY, dicke_, CSng(Rahmen.Top + Rahmen.Height * 0.9 - aktY))


                    If GrafikOptionen.Check_WerteAnzeigen_Gesamt = True Then
                        strProzent = Format(summen_art(i), "0.00") & " (" & Format((summen_art(i) / Summe) * 100, "0") & " %)"
                    Else
                        strProzent = Format(((summen_art(i) / Summe) * 100), "0") & " %"
                    End If
                    ' The value or percentage label is placed just above the bar top, as on the
                    ' monthly page.
                    grafik.DrawString(strProzent, schr, pinsel, aktX, aktY - grafik.MeasureString("X", schr).Height - (Rahmen.Height * 0.01))
                    aktX += (Rahmen.Width - linkerRand - rechterRand) / 5

                Next
            End If
        End If
        ' Final release of the pen, brushes and fonts on the normal path; the early exit inside
        ' the loop does the same.
        stift.Dispose() : schrUeberschrift.Dispose() : schr.Dispose() : schrBold.Dispose() : pinsel.Dispose() : pinselFuellen.Dispose()
    End Sub

#End Region

End Class
