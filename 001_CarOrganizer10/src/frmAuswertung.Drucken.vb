' Renders the evaluation printout page by page through the print document's PrintPage event,
' keeping its position in the form-level counters between calls. Page 0 draws a cost overview and
' a fuel chart, choosing the month or year helpers by whether the month menu item is checked, and
' each later page draws the cost list. In month mode the list comes from the displayed cost view,
' while year mode reads each month's cost file in turn and prints a heading, the rows and a total
' for each month. When everything is out, the counters go back to zero so the next print job
' starts again at the cover page.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paging state kept between PrintPage calls. GesamtSeite counts printed pages from 0.
    ''' MonatsSeite is the month index 0 to 11 in year mode. AuswZeile is the next row to print, and
    ''' -1 means the month heading comes next.
    ''' </summary>
    Dim GesamtSeite, AuswZeile, MonatsSeite As Integer

    ''' <summary>
    ''' Called once per physical page. All layout is rebuilt from the page settings on each call;
    ''' only GesamtSeite, MonatsSeite and AuswZeile carry over, and DruckFertig, being local, starts
    ''' False on every page. Because the page 0 branch never sets DruckFertig, every job has at
    ''' least two pages.
    ''' </summary>
    Private Sub prtDocAusw_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prtDocAusw.PrintPage

        Dim SeitenBreite As Integer
        Dim SeitenHoehe As Integer
        Dim LRand As Integer
        Dim RRand As Integer
        Dim ORand As Integer
        Dim URand As Integer
        Dim ZeilenHoehe As Single, Daten(3) As String
        Dim Titel As Rectangle
        Dim Gesamt As Rectangle
        Dim Kraftst As Rectangle
        Dim Monat As Rectangle
        Dim FontDrucken, FontDruckenFett, FontUeberschrift, FontUntertitel, FontTitel As Font
        Dim SBrushSchwarz, SBrushHell As SolidBrush
        Dim Stift As Pen
        Dim Filename As String
        Dim DruckFertig As Boolean, ExistDatei As Boolean
        Dim MaxSpaltBreite(3) As Single
        Dim Summe As Single
        Dim aktPos As Single = 0
        Dim aktPos1 As Single
        Dim aktX, aktY As Single
        Dim AktHoehe As Single
        Dim Counter As Integer
        Dim Zwischen As Integer
        Dim Beschriftung As String
        Dim Tabelle As New DataTable
        Dim vTab As New DataView(Tabelle)

        ' Sizes and margins come from the document's default page settings rather than from e, in
        ' the units of PaperSize and Margins (hundredths of an inch).
        SeitenBreite = prtDocAusw.DefaultPageSettings.PaperSize.Width
        SeitenHoehe = prtDocAusw.DefaultPageSettings.PaperSize.Height
        LRand = prtDocAusw.DefaultPageSettings.Margins.Left
        RRand = prtDocAusw.DefaultPageSettings.Margins.Right
        ORand = prtDocAusw.DefaultPageSettings.Margins.Top
        URand = prtDocAusw.DefaultPageSettings.Margins.Bottom

        ' In landscape, width and height are swapped before the layout below is built from them.
        If prtDocAusw.DefaultPageSettings.Landscape Then
            Zwischen = SeitenBreite
            SeitenBreite = SeitenHoehe
            SeitenHoehe = Zwischen
        End If

        ' Rectangle takes integers, so the Double products are rounded. Worked example in portrait
        ' with a page 827 wide and 1169 high and margins of 100: Titel is 627 wide and 58 high,
        ' and Gesamt starts at 181 and is 351 high.
        Titel = New Rectangle(LRand, ORand, SeitenBreite - LRand - RRand, SeitenHoehe * 0.05)
        Gesamt = New Rectangle(LRand, Titel.Bottom + SeitenHoehe * 0.02, Titel.Width, SeitenHoehe * 0.3)
        Kraftst = New Rectangle(LRand, Gesamt.Bottom + SeitenHoehe * 0.02, Titel.Width, SeitenHoehe - Gesamt.Bottom - SeitenHoehe * 0.02 - URand - SeitenHoehe * 0.05)
        ' Monat spans from under the title down to about the same bottom edge as Kraftst, the page
        ' height minus URand minus 5 % of the height (about 1011 in the example above). Cover and
        ' list pages therefore leave the same footer band.
        Monat = New Rectangle(LRand, Titel.Bottom + SeitenHoehe * 0.02, Titel.Width, SeitenHoehe - ORand - Titel.Height - SeitenHoehe * 0.02 - URand - SeitenHoehe * 0.05)

        FontDrucken = New Font("Arial", 10, FontStyle.Regular)
        FontUeberschrift = New Font("Arial", 12, FontStyle.Regular)
        FontDruckenFett = New Font("Arial", 12, FontStyle.Bold)
        FontUntertitel = New Font("Arial", 14, FontStyle.Regular)
        FontTitel = New Font("Arial", 16, FontStyle.Bold)
        SBrushSchwarz = New SolidBrush(Color.Black)
        SBrushHell = New SolidBrush(Color.Gray)
        Stift = New Pen(Color.Black)

        ' The four shares add up to 100 % of the printable width; with 627 units they give about
        ' 156.8, 282.2, 94.1 and 94.1. Both list layouts, and the total row in year mode, place
        ' text at these column boundaries.
        MaxSpaltBreite(0) = (SeitenBreite - LRand - RRand) * 0.25
        MaxSpaltBreite(1) = (SeitenBreite - LRand - RRand) * 0.45
        MaxSpaltBreite(2) = (SeitenBreite - LRand - RRand) * 0.15
        MaxSpaltBreite(3) = (SeitenBreite - LRand - RRand) * 0.15

        ' A list row is the 12-point heading font's height plus 20 %. Headings, the month label
        ' and the total row each take this height, while data rows use the height measured for
        ' their own text.
        ZeilenHoehe = e.Graphics.MeasureString("X", FontUeberschrift).Height * 1.2

        ' Any language other than English falls back to the German text, and every localized
        ' string below follows the same pattern.
        Select Case Optionen.Sprache

            Case "Deutsch"
                If mnuMonat.Checked Then
                    Beschriftung = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & CStr(Datum.Year) & ")"
                Else
                    Beschriftung = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & CStr(Datum.Year) & ")"
                End If

            Case "English"
                If mnuMonat.Checked Then
                    Beschriftung = "Overview for " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & CStr(Datum.Year) & ")"
                Else
                    Beschriftung = "Overview for " & Erm_FzgName(Optionen.DefFzgID) & " (" & CStr(Datum.Year) & ")"
                End If
            Case Else
                If mnuMonat.Checked Then
                    Beschriftung = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & CStr(Datum.Year) & ")"
                Else
                    Beschriftung = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & CStr(Datum.Year) & ")"
                End If

        End Select

        'Titel drucken
        e.Graphics.FillRectangle(SBrushHell, Titel)
        e.Graphics.DrawRectangle(Stift, Titel)
        ' The title is centred both ways: x is the left margin plus half the width left over after
        ' the measured text, and y does the same inside Titel's height.
        e.Graphics.DrawString(Beschriftung, FontTitel, SBrushSchwarz, LRand + (SeitenBreite - LRand - RRand - e.Graphics.MeasureString(Beschriftung, FontTitel).Width) / 2, ORand + (Titel.Height - e.Graphics.MeasureString(Beschriftung, FontTitel).Height) / 2)

        'Gesamtkosten drucken
        If GesamtSeite <= 0 Then
            ' Page 0 is the cover page: the overview box and the fuel chart, each drawn by a
            ' helper that receives its frame rectangle.
            e.Graphics.DrawRectangle(Stift, Gesamt)
            If mnuMonat.Checked Then
                Drucken_Monat_Gesamt(sender, e, Gesamt)
            Else
                Drucken_Jahr_Gesamt(sender, e, Gesamt)
            End If

            'Kraftstoffdiagramm drucken
            e.Graphics.DrawRectangle(Stift, Kraftst)
            If mnuMonat.Checked Then
                Drucken_Monat_Kraftst(sender, e, Kraftst)
            Else
                Drucken_Jahr_Kraftst(sender, e, Kraftst)
            End If
        Else
            'Liste drucken
            If mnuMonat.Checked Then
                'Überschrift
                e.Graphics.FillRectangle(SBrushHell, Monat.Left, Monat.Top, Monat.Width, ZeilenHoehe)
                ' The header shows the captions of columns 0, 2, 3 and 4, skipping column 1, which
                ' matches the columns copied into Daten below. aktPos carries each cell's left
                ' edge across the loop.
                For Counter = 0 To 3
                    'Rahmen drumherum
                    e.Graphics.DrawRectangle(Stift, Monat.Left + aktPos, Monat.Top, MaxSpaltBreite(Counter), ZeilenHoehe)
                    If Counter = 0 Then
                        e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Counter).Caption, FontUeberschrift, SBrushSchwarz, Monat.Left + aktPos, Monat.Top + ZeilenHoehe / 2 - (e.Graphics.MeasureString("X", FontUeberschrift).Height) / 2)
                    Else
                        e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Counter + 1).Caption, FontUeberschrift, SBrushSchwarz, Monat.Left + aktPos, Monat.Top + ZeilenHoehe / 2 - (e.Graphics.MeasureString("X", FontUeberschrift).Height) / 2)
                    End If

                    aktPos += MaxSpaltBreite(Counter)

                Next

                'restliche Liste drucken
                aktX = Monat.Left
                ' Rows start one header row below the top of the list area.
                aktY = Monat.Top + ZeilenHoehe
                ' The header row counts towards the height used on this page.
                aktPos1 = ZeilenHoehe

                ' The view is sorted by the category column, whose name depends on the language,
                ' before rows are read by position, so AuswZeile counts positions in this sorted
                ' order.
                Select Case Optionen.Sprache
                    Case "Deutsch"
                        ViewTabelleKostenAnzeige.Sort = "Kostenart"
                    Case "English"
                        ViewTabelleKostenAnzeige.Sort = "Categorie"
                    Case Else
                        ViewTabelleKostenAnzeige.Sort = "Kostenart"
                End Select

                ' Each pass prints one view row. The run ends, and DruckFertig marks this as the
                ' last page, once AuswZeile has passed the last row index of TabelleKosten.
                Do
                    'Abbruchbedingung der Seite
                    If AuswZeile > TabelleKosten.Rows.Count - 1 Then
                        DruckFertig = True
                        Exit Do
                    Else
                        ' Daten holds the four cells in column order 0, 2, 3, 4, the same columns
                        ' whose captions form the header.
                        Daten(0) = CStr(ViewTabelleKostenAnzeige(AuswZeile)(0))
                        Daten(1) = CStr(ViewTabelleKostenAnzeige(AuswZeile)(2))
                        Daten(2) = CStr(ViewTabelleKostenAnzeige(AuswZeile)(3))
                        Daten(3) = CStr(ViewTabelleKostenAnzeige(AuswZeile)(4))
                    End If

                    AktHoehe = Drucken_ZeilenHoehe_Ermitteln(MaxSpaltBreite, Daten, FontUeberschrift, sender, e)
                    ' aktPos1 sums the height used on this page and is tested after adding. A row
                    ' that does not fit leaves AuswZeile unchanged and is printed first on the
                    ' next page.
                    aktPos1 += AktHoehe

                    'wenn Zeile nicht mehr passt, die Schleife abbrechen
                    If aktPos1 > Monat.Height Then
                        Exit Do
                    End If

                    ' Drucken_Zeile draws the cells in the given widths at aktX, aktY. Only after
                    ' it returns is the row counted as printed.
                    Drucken_Zeile(aktX, aktY, FontUeberschrift, Daten, MaxSpaltBreite, False, sender, e)
                    AuswZeile += 1
                Loop
            Else
                aktX = Monat.Left
                aktY = Monat.Top

                ' On the first list page of a year printout, the list opens with January's
                ' heading, because AuswZeile -1 selects the heading branch below.
                If GesamtSeite = 1 And MonatsSeite = 0 Then AuswZeile = -1
                ' The loop stops after December, or once December's total has set DruckFertig.
                Do
                    'Kosten der einzelnen Monate laden
                    If MonatsSeite > 11 Or (MonatsSeite = 11 And DruckFertig) Then
                        Exit Do
                    End If

                    ' File names carry the vehicle ID, the year and the month number 1 to 12
                    ' without a leading zero. MonatsSeite 2, for example, reads the file ending in
                    ' _3.km.
                    Filename = "Source\Costs\" & Optionen.DefFzgID & "_Kosten_" & CStr(Datum.Year) & "_" & MonatsSeite + 1 & ".km"
                    ExistDatei = True
                    'Kosten laden
                    Read_TempKosten(Tabelle, Filename, ExistDatei)

                    ' A month whose file is missing or holds no rows is skipped entirely, with no
                    ' heading, and the outer loop moves on to the next month.
                    If ExistDatei And Tabelle.Rows.Count > 0 Then
                        vTab = New DataView(Tabelle)
                        ' In year mode, rows are always sorted by the Kostenart column, whatever
                        ' the language.
                        vTab.Sort = "Kostenart"

                        Do
                            'wenn die Überschrift des Monats gedruckt werden soll
                            If AuswZeile < 0 Then
                                ' The heading needs two rows: the month label and the column
                                ' header. The height is added before the test so an overflow also
                                ' trips the page check further down. MonatsSeite is then unchanged
                                ' and AuswZeile stays -1, so the heading is repeated on the next
                                ' page.
                                aktPos1 += 2 * ZeilenHoehe
                                If aktPos1 <= Monat.Height Then
                                    'Monat & Jahr Textzeile drucken
                                    e.Graphics.DrawString(Format((MonatsSeite + 1), "00") & "." & CStr(Datum.Year), FontDruckenFett, SBrushSchwarz, aktX, aktY)
                                    ' The label just drawn shows the month with two digits: for
                                    ' MonatsSeite 2 it reads 03, a dot and the year.
                                    aktY += ZeilenHoehe

                                    'Überschrift
                                    e.Graphics.FillRectangle(SBrushHell, Monat.Left, aktY, Monat.Width, ZeilenHoehe)
                                    ' aktPos starts at 0 for the first heading and is set back to
                                    ' 0 after each heading, so every month's column frames begin
                                    ' at the left edge.
                                    For Counter = 0 To 3
                                        'Rahmen drumherum
                                        e.Graphics.DrawRectangle(Stift, Monat.Left + aktPos, aktY, MaxSpaltBreite(Counter), ZeilenHoehe)
                                        If Counter = 0 Then
                                            e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Counter).Caption, FontUeberschrift, SBrushSchwarz, Monat.Left + aktPos, aktY + ZeilenHoehe / 2 - (e.Graphics.MeasureString("X", FontUeberschrift).Height) / 2)
                                        Else
                                            e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Counter + 1).Caption, FontUeberschrift, SBrushSchwarz, Monat.Left + aktPos, aktY + ZeilenHoehe / 2 - (e.Graphics.MeasureString("X", FontUeberschrift).Height) / 2)
                                        End If

                                        aktPos += MaxSpaltBreite(Counter)

                                    Next

                                    'einzelnen Kosten drucken
                                    AuswZeile = 0
                                    aktPos = 0
                                    ' The first data row starts under the column header, and
                                    ' AuswZeile 0 now means row 0 of the sorted month view.
                                    aktY += ZeilenHoehe
                                Else
                                    Exit Do
                                End If
                            Else
                                'wenn alle Kosten bereits gedruckt sind, die Summe ausgeben, den nächsten Monat anzeigen und die Schleife am Ende abbrechen)
                                If AuswZeile >= Tabelle.Rows.Count Then
                                    'Summe ausrechnen
                                    Summe = 0
                                    ' The total runs over the table in file order, passing each
                                    ' row's column 4 value and column 5 text to Berechne_Summe. A
                                    ' negative running Summe stops the summing and is printed
                                    ' later as an error text instead of an amount.
                                    For Counter = 0 To Tabelle.Rows.Count - 1
                                        Berechne_Summe(Summe, CSng(Tabelle.Rows(Counter).Item(4)), CStr(Tabelle.Rows(Counter).Item(5)))
                                        If Summe < 0 Then Exit For
                                    Next

                                    'drucken
                                    aktPos1 += ZeilenHoehe
                                    ' If the total row does not fit, the loops end with AuswZeile
                                    ' still past the last row. The next page then reloads this
                                    ' month and starts straight with its total, without a heading.
                                    If aktPos1 <= Monat.Height Then
                                        If MonatsSeite >= 11 Then
                                            ' December's total, once printed, marks the last page.
                                            DruckFertig = True
                                        End If

                                        'Summentext drucken
                                        Select Case Optionen.Sprache
                                            Case "Deutsch"
                                                Beschriftung = "Summe: "
                                            Case "English"
                                                Beschriftung = "Total: "
                                            Case Else
                                                Beschriftung = "Summe: "
                                        End Select
                                        ' The label is right-aligned so it ends at the boundary
                                        ' between columns 1 and 2, where the amount starts.
                                        e.Graphics.DrawString(Beschriftung, FontDruckenFett, SBrushSchwarz, Monat.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1) - e.Graphics.MeasureString(Beschriftung, FontDruckenFett).Width, aktY)

                                        If Summe < 0 Then
                                            Select Case Optionen.Sprache
                                                Case "Deutsch"
                                                    e.Graphics.DrawString("Fehler", FontDruckenFett, SBrushSchwarz, Monat.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1), aktY)
                                                Case "English"
                                                    e.Graphics.DrawString("Error", FontDruckenFett, SBrushSchwarz, Monat.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1), aktY)
                                                Case Else
                                                    e.Graphics.DrawString("Fehler", FontDruckenFett, SBrushSchwarz, Monat.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1), aktY)
                                            End Select
                                        Else
                                            ' Stored amounts are divided by the currency factor
                                            ' for display. A sum of 200 with a factor of 2, for
                                            ' example, prints as 100.00, followed by the currency
                                            ' name in column 3.
                                            Summe = Summe / Optionen.StdWaehrung.Faktor
                                            e.Graphics.DrawString(Format(Summe, "0.00"), FontDruckenFett, SBrushSchwarz, Monat.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1), aktY)
                                            e.Graphics.DrawString(Optionen.StdWaehrung.Name, FontDruckenFett, SBrushSchwarz, Monat.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1) + MaxSpaltBreite(2), aktY)
                                        End If

                                        aktY += ZeilenHoehe
                                    Else
                                        Exit Do
                                    End If

                                    ' A second step of aktY leaves a blank row after the total.
                                    ' aktPos1 counts it too, so the gap is included in the page
                                    ' check that follows.
                                    aktY += ZeilenHoehe
                                    aktPos1 += ZeilenHoehe
                                    ' Leaving the inner loop here hands control to the page check
                                    ' and then to the next month.
                                    Exit Do
                                End If
                                'nächste Zeile drucken
                                Daten(0) = CStr(vTab(AuswZeile)(0))

                                'Kilometerstand und Kraftstoffverbrauch bei Tankfüllungen berücksichtigen
                                If Daten(0) = "Tanken" Or Daten(0) = "Fuel" Then
                                    ' Rows labelled Tanken or Fuel are fuel rows in either
                                    ' language. For them, column 2 (km) and column 3 (litres) are
                                    ' merged into one cell: 12500 and 45 give "12500 km (45 l)",
                                    ' litres alone give "45 l", and two empty cells leave it
                                    ' blank.
                                    If vTab(AuswZeile)(2) <> "" And vTab(AuswZeile)(3) <> "" Then
                                        Daten(1) = vTab(AuswZeile)(2) & " km (" & vTab(AuswZeile)(3) & " l)"
                                    ElseIf vTab(AuswZeile)(2) <> "" And vTab(AuswZeile)(3) = "" Then
                                        Daten(1) = vTab(AuswZeile)(2) & " km"
                                    ElseIf vTab(AuswZeile)(2) = "" And vTab(AuswZeile)(3) <> "" Then
                                        Daten(1) = vTab(AuswZeile)(3) & " l"
                                    Else
                                        Daten(1) = ""
                                    End If
                                Else
                                    ' Other categories show column 2 as it is.
                                    Daten(1) = vTab(AuswZeile)(2)
                                End If
                                ' Columns 4 and 5 fill the last two cells; these are the same two
                                ' columns Berechne_Summe reads for the total.
                                Daten(2) = vTab(AuswZeile)(4)
                                Daten(3) = vTab(AuswZeile)(5)

                                ' The row's height is measured from its text in the given column
                                ' widths, so a long entry can take more than one line height. A
                                ' row that would cross the bottom waits for the next page, with
                                ' AuswZeile unchanged.
                                AktHoehe = Drucken_ZeilenHoehe_Ermitteln(MaxSpaltBreite, Daten, FontUeberschrift, sender, e)

                                'testen, ob die Zeile noch reinpasst
                                aktPos1 += AktHoehe
                                'Die nächste Zeile drucken, wenn sie überhaupt reinpasst
                                If aktPos1 <= Monat.Height Then
                                    Drucken_Zeile(aktX, aktY, FontUeberschrift, Daten, MaxSpaltBreite, False, sender, e)
                                    AuswZeile += 1
                                Else
                                    Exit Do
                                End If
                            End If
                        Loop

                        'Wenn die Seite vollständig gedruckt ist, die Schleife verlassen, die restlichen Kosten kommen auf eine neue Seite
                        If aktPos1 > Monat.Height Then
                            ' A full page ends the month loop without advancing MonatsSeite or
                            ' resetting AuswZeile. The next page therefore resumes in the same
                            ' month at the same row, or at its heading while AuswZeile is still
                            ' -1.
                            Exit Do
                        End If
                    End If

                    ' Reached after a month is finished or skipped. Moving past December
                    ' (MonatsSeite 12) also ends the job.
                    MonatsSeite += 1
                    'Seitenrüberlauf und Monatanzahl überprüfen
                    If MonatsSeite > 11 Then
                        DruckFertig = True
                    End If

                    'Wenn ein neuer Monat dazwischenkommt, den Zähler auf -1 setzen, damit die Überschrift für den Monat gedruckt wird
                    AuswZeile = -1
                Loop
            End If
        End If

        'Seite nummerieren
        Select Case Optionen.Sprache
            Case "Deutsch"
                ' The footer sits 1.5 % of the page height below Kraftst, whose bottom matches
                ' Monat's, so the page number lands in the same place on cover and list pages. The
                ' number shown is GesamtSeite plus one.
                e.Graphics.DrawString("Seite " & CStr(GesamtSeite + 1), FontDrucken, SBrushSchwarz, LRand, Kraftst.Bottom + SeitenHoehe * 0.015)
            Case "English"
                e.Graphics.DrawString("Page " & CStr(GesamtSeite + 1), FontDrucken, SBrushSchwarz, LRand, Kraftst.Bottom + SeitenHoehe * 0.015)
            Case Else
                e.Graphics.DrawString("Seite " & CStr(GesamtSeite + 1), FontDrucken, SBrushSchwarz, LRand, Kraftst.Bottom + SeitenHoehe * 0.015)
        End Select
        ' A fixed text is right-aligned against the right margin on the same footer line.
        e.Graphics.DrawString("www.vendor.example", FontDrucken, SBrushSchwarz, SeitenBreite - RRand - e.Graphics.MeasureString("www.vendor.example", FontDrucken).Width, Kraftst.Bottom + SeitenHoehe * 0.015)

        'gucken, ob es eine weitere Seite gibt
        If DruckFertig Then
            'zurücksetzen
            AuswZeile = 0
            MonatsSeite = 0
            GesamtSeite = 0
            ' With the counters zeroed just above, the next print job begins again with the cover
            ' page and, in year mode, with January.
            e.HasMorePages = False
        Else
            'nächste Seite kommt
            GesamtSeite += 1
            ' The counters keep their values, so the next PrintPage call picks up where this page
            ' stopped.
            e.HasMorePages = True
        End If
        ' Fonts, brushes and the pen are created anew for each page and disposed before the
        ' handler returns.
        FontDrucken.Dispose() : FontDruckenFett.Dispose() : FontUeberschrift.Dispose() : FontUntertitel.Dispose() : FontTitel.Dispose() : SBrushSchwarz.Dispose() : SBrushHell.Dispose() : Stift.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the cover-page overview for one month inside Rahmen: a title, then, when
    ''' MonatsUebersicht holds usable sums, a pie chart of the four cost types with a legend of
    ''' amounts, shares and the grand total. All positions are fractions of Rahmen, so the block
    ''' scales with the frame.
    ''' </summary>
    Private Sub Drucken_Monat_Gesamt(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Rahmen As Rectangle)
        Dim KostenSumme As Single = 0
        Dim Werte(3) As Single, Farbe(3) As System.Drawing.Color
        Dim SBrushSchwarz As SolidBrush, Counter As Integer
        Dim FontTitel As Font, FontUntertitel As Font, FontFett As Font
        Dim aktX As Single, aktY As Single, aktEnde As Single
        Dim gr As Graphics = e.Graphics
        Dim Stift As New Pen(Color.Black)
        Dim Start As Single = 0
        Dim SBrushHell As SolidBrush

        'vorbereitende Geschichten anlegen
        FontTitel = New Font("Arial", 14, FontStyle.Bold)
        FontUntertitel = New Font("Arial", 12)
        FontFett = New Font("Arial", 12, FontStyle.Bold)
        SBrushSchwarz = New SolidBrush(Color.Black)
        SBrushHell = New SolidBrush(Color.Gray)

        'Titel ausgeben
        Select Case Optionen.Sprache
            Case "Deutsch"
                gr.DrawString("Übersicht aller Ausgaben", FontTitel, SBrushSchwarz, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
            Case "English"
                gr.DrawString("Overview of all costs", FontTitel, SBrushSchwarz, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
            Case Else
                gr.DrawString("Übersicht aller Ausgaben", FontTitel, SBrushSchwarz, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
        End Select

        'zeichnen, wenn Werte vorhanden sind
        If MonatsUebersicht.SummeTanken > -1 And MonatsUebersicht.SummeService > -1 And MonatsUebersicht.SummeFixKosten > -1 And MonatsUebersicht.SummeSonstiges > -1 And MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + MonatsUebersicht.SummeFixKosten + MonatsUebersicht.SummeSonstiges > 0 Then
            'Farben der Kostenarten für den Kuchen setzen
            Farbe(0) = GrafikOptionen.Farbe_Saeule_KraftstVerbr
            ' Colours, Werte and Kostenarten_De/Kostenarten_Eng must share one index order: fuel,
            ' service, fixed costs, other. The chart is drawn only when all four sums are above
            ' -1 and their total above 0, and a sum of 0 gives an empty slice.
            Farbe(1) = GrafikOptionen.Farbe_Saeule_Service
            Farbe(2) = GrafikOptionen.Farbe_Saeule_FixeKosten
            Farbe(3) = GrafikOptionen.Farbe_Saeule_Sonstiges

            'Kostensumme errechnen, um 100% bzw. 360° zu erhalten
            KostenSumme = MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + MonatsUebersicht.SummeFixKosten + MonatsUebersicht.SummeSonstiges
            ' Werte are display amounts after division by the currency factor. KostenSumme stays
            ' in stored units and is divided by the same factor wherever it is compared with Werte
            ' or printed.
            Werte(0) = MonatsUebersicht.SummeTanken / Optionen.StdWaehrung.Faktor
            Werte(1) = MonatsUebersicht.SummeService / Optionen.StdWaehrung.Faktor
            Werte(2) = MonatsUebersicht.SummeFixKosten / Optionen.StdWaehrung.Faktor
            Werte(3) = MonatsUebersicht.SummeSonstiges / Optionen.StdWaehrung.Faktor

            'Ausgabe des Diagramms
            For Counter = 0 To 3
                'Brush neu setzen
                SBrushHell.Color = Farbe(Counter)
                ' Each slice's sweep is its share of the total times 360, and the currency factor
                ' cancels out. Sums of 60, 20, 15 and 5 give sweeps of 216, 72, 54 and 18 degrees,
                ' so the slices run 0–216, 216–288, 288–342 and 342–360, measured clockwise from
                ' the x-axis as GDI+ does.
                aktEnde = Start + ((Werte(Counter) / (KostenSumme / Optionen.StdWaehrung.Faktor)) * 360)

                ' The pie's bounding box is a square whose side is 70 % of Rahmen's height, placed
                ' 5 % in from the left and 20 % down. FillPie paints the slice and DrawPie
                ' outlines it in black.
                gr.FillPie(SBrushHell, CSng(Rahmen.Left + Rahmen.Width * 0.05), CSng(Rahmen.Top + Rahmen.Height * 0.2), CSng(Rahmen.Height * 0.7), CSng(Rahmen.Height * 0.7), Start, aktEnde - Start)
                'Rahmen für Pie zeichnen
                gr.DrawPie(Stift, CSng(Rahmen.Left + Rahmen.Width * 0.05), CSng(Rahmen.Top + Rahmen.Height * 0.2), CSng(Rahmen.Height * 0.7), CSng(Rahmen.Height * 0.7), Start, aktEnde - Start)

                ' Start takes the end angle, so the next slice begins where this one ended.
                Start = aktEnde
            Next

            ' The legend starts at 46 % of the frame width, to the right of the pie, and 30 %
            ' down.
            aktX = Rahmen.Left + Rahmen.Width * 0.46
            aktY = Rahmen.Top + Rahmen.Height * 0.3
            For Counter = 0 To 3
                SBrushHell.Color = Farbe(Counter)
                'aktuelle Farbe ausgeben. Dann die Kostenart und die Summe der aktuellen Kostenart
                gr.FillRectangle(SBrushHell, aktX, aktY, CSng(Rahmen.Width * 0.05), CSng(Rahmen.Height * 0.03))
                gr.DrawRectangle(Stift, aktX, aktY, CSng(Rahmen.Width * 0.05), CSng(Rahmen.Height * 0.03))
                Select Case Optionen.Sprache
                    Case "Deutsch"
                        gr.DrawString(Kostenarten_De(Counter), FontUntertitel, SBrushSchwarz, aktX + Rahmen.Width * 0.07, aktY)
                    Case "English"
                        gr.DrawString(Kostenarten_Eng(Counter), FontUntertitel, SBrushSchwarz, aktX + Rahmen.Width * 0.07, aktY)
                    Case Else
                        gr.DrawString(Kostenarten_De(Counter), FontUntertitel, SBrushSchwarz, aktX + Rahmen.Width * 0.07, aktY)
                End Select

                ' Each legend line shows the amount with two decimals and the share rounded to a
                ' whole percent. With the sums above, the fuel line ends in "(60 %)".
                gr.DrawString(Format(Werte(Counter), "0.00") & " " & Optionen.StdWaehrung.Name & " (" & Format(Werte(Counter) / (KostenSumme / Optionen.StdWaehrung.Faktor) * 100, "0") & " %)", FontUntertitel, SBrushSchwarz, aktX + Rahmen.Width * 0.26, aktY)

                ' Legend lines are two text heights apart.
                aktY += (gr.MeasureString("X", FontUntertitel).Height * 2)
            Next

            'Linie und Summe ausgeben
            gr.DrawLine(Stift, aktX, aktY, CSng(aktX + Rahmen.Width * 0.5), aktY)

            ' The grand total sits one text height below the rule drawn across half the frame
            ' width.
            aktY += gr.MeasureString("X", FontUntertitel).Height

            Select Case Optionen.Sprache
                Case "Deutsch"
                    gr.DrawString("Summe:", FontFett, SBrushSchwarz, aktX + Rahmen.Width * 0.07, aktY)
                Case "English"
                    gr.DrawString("Sum:", FontFett, SBrushSchwarz, aktX + Rahmen.Width * 0.07, aktY)
                Case Else
                    gr.DrawString("Summe:", FontFett, SBrushSchwarz, aktX + Rahmen.Width * 0.07, aktY)
            End Select

            ' The total is KostenSumme converted with the currency factor, so it matches the four
            ' legend amounts added up, apart from rounding.
            gr.DrawString(Format(KostenSumme / Optionen.StdWaehrung.Faktor, "0.00") & " " & Optionen.StdWaehrung.Name, FontFett, SBrushSchwarz, aktX + Rahmen.Width * 0.26, aktY)
        End If
        ' All drawing objects made here are disposed before returning. The Graphics object belongs
        ' to the event arguments and is not disposed.
        Stift.Dispose() : FontTitel.Dispose() : FontUntertitel.Dispose() : FontFett.Dispose() : SBrushSchwarz.Dispose() : SBrushHell.Dispose()
    End Sub

End Class
