' Prints the evaluation as a multi-page document, one PrintPage call per page; each page gets a
' shaded title bar and a footer, and Page_aktuell decides what goes between them. Page 0 holds the
' summary and fuel blocks, drawn by the Drucken_Monat_/Drucken_Jahr_ helpers. Later pages list
' cost rows, either from ViewTabelleKostenAnzeige in the monthly view or, in the yearly view, from
' one cost file per month read with Read_TempKosten. Page_aktuell, Monat_aktuell and Zeile_aktuell
' carry the position from one call to the next. They are reset only when a call sets HasMorePages
' to False, so the next job starts again on the summary page.
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "
#End Region

#Region "Eigene Deklarationen"

    ' Deklaration für drucken.
    Private Page_aktuell As Integer
    ''' <summary>
    ''' These persist between PrintPage calls. Page_aktuell is the page index, and 0 is the summary
    ''' page. Monat_aktuell is the month index 0 to 11 in the yearly view. Zeile_aktuell is the next
    ''' row to print, and -1 means the month's title and column header are still due.
    ''' </summary>
    Private Monat_aktuell As Integer
    Private Zeile_aktuell As Integer
#End Region

#Region "Drucken"

    ''' <summary>
    ''' Draws one page per call and tells the print system through e.HasMorePages whether another
    ''' follows. The layout is recomputed from DefaultPageSettings on every call. All fonts, brushes
    ''' and the pen are created here and disposed at the end of the same call.
    ''' </summary>
    Private Sub prtDocAusw_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prtDocAusw.PrintPage
        ' Holds the four cell texts of one row in column order, used both to measure the row
        ' height and to draw it.
        Dim Zeile_DocAusw(3) As String  ' Deklaration String Array für Ausgabe.
        Dim i As Integer      ' Deklaration für inc-index.
        Dim Zeilen_Hoehe As Single  ' Deklaration Zeilenhöhe
        Dim Zeilen_Hoehe_Druck As Single  ' Deklaration Höhe der Druckzeile
        Dim Zeile_Y_Folgezeile As Single      ' Deklaration für Y-Koordinate Lage Druck Pos.
        ' DruckFertig is local, so it starts False on every page; only a finished list sets it,
        ' and only then does the page become the last one.
        Dim DruckFertig As Boolean = False    ' Deklaration für Abbruchkriterium.
        Dim ExistDatei As Boolean

        Dim path As String

        ' In the yearly view these receive one month's cost file at a time; the view is rebuilt
        ' for each month further down.
        Dim tmp_TabelleKosten As New DataTable
        Dim tmp_DataViewKosten As New DataView(tmp_TabelleKosten)


        ' Deklaration benötigte Rechtecke
        Dim Breite_Seite, Hoehe_Seite As Integer
        Dim Rand_links, Rand_rechts, Rand_oben, Rand_unten As Integer
        Dim Rect_Kopfzeile, Rect_Druckbereich1, Rect_Druckbereich2 As Rectangle
        Dim MaxSpaltBreite(3) As Single
        Dim Folgezeile_Y As Single
        Dim Spalte_begin As Single = 0.0F

        ' Deklaration der Schriftarten.
        Dim KopfText_Font As Font
        Dim Zeilen_Font As Font
        Dim Text_Font As Font
        Dim Fett_Font As Font
        Dim Bold_font As Font

        ' Deklaration der benötigten Stifte (Farbe)
        Dim SBrushSchwarz As SolidBrush
        Dim SBrushHell As SolidBrush
        Dim Pen_Farbe_rand As Pen

        Dim b_Querformat As Boolean
        Dim temp_i As Integer
        Dim str_Summe, str_Text As String
        Dim rect_Monat As Rectangle

        'Informationen über das Dokument von der Objektvariable "prtDocAusw".
        Breite_Seite = prtDocAusw.DefaultPageSettings.PaperSize.Width
        Hoehe_Seite = prtDocAusw.DefaultPageSettings.PaperSize.Height
        Rand_links = prtDocAusw.DefaultPageSettings.Margins.Left
        Rand_rechts = prtDocAusw.DefaultPageSettings.Margins.Right
        Rand_oben = prtDocAusw.DefaultPageSettings.Margins.Top
        Rand_unten = prtDocAusw.DefaultPageSettings.Margins.Bottom

        ' Schauen ob Druck Hoch- oder Querformat.
        b_Querformat = prtDocAusw.DefaultPageSettings.Landscape

        ' TEST Seite hat Querformat
        If b_Querformat Then
            ' Tauschen der Seitengröße.
            temp_i = Breite_Seite
            ' Width and height are exchanged for landscape before the rectangles below are built
            ' from them.
            Breite_Seite = Hoehe_Seite
            Hoehe_Seite = temp_i
        End If

        ' Kopfzeile 5% der Höhe des Papieres bezogen.
        Rect_Kopfzeile = New Rectangle(Rand_links, Rand_oben, Breite_Seite - Rand_links - Rand_rechts, Hoehe_Seite * 0.05)

        ' The summary block starts 2% of the page height below the title bar and is 30% of the
        ' page height tall; for a page 1169 high that is 23.38 and 350.7 before conversion to
        ' Integer.
        rect_Monat = New Rectangle(Rand_links, Rect_Kopfzeile.Bottom + (Hoehe_Seite * 0.02), Rect_Kopfzeile.Width, Hoehe_Seite * 0.3)

        ' Rechteck für's Drucken. 8% von der Höhe für die Seitenanzahl bzw. Angabe.und Internetadresse
        Rect_Druckbereich2 = New Rectangle(Rand_links, rect_Monat.Bottom + (Hoehe_Seite * 0.02), Rect_Kopfzeile.Width, Hoehe_Seite - rect_Monat.Bottom - (Hoehe_Seite * 0.02) - Rand_unten - (Hoehe_Seite * 0.05))

        ' The list area of later pages starts where the summary block would start. It ends at the
        ' same bottom as Rect_Druckbereich2, which leaves 5% of the page height above the bottom
        ' margin for the footer.
        Rect_Druckbereich1 = New Rectangle(Rand_links, Rect_Kopfzeile.Bottom + (Hoehe_Seite * 0.02), Rect_Kopfzeile.Width, Hoehe_Seite - Rand_oben - Rect_Kopfzeile.Height - (Hoehe_Seite * 0.02) - Rand_unten - (Hoehe_Seite * 0.05))


        ' Übernahme der Schriftarten in die Variablen.
        Text_Font = New Font("Arial", 10, FontStyle.Regular)
        Zeilen_Font = New Font("Arial", 12, FontStyle.Regular)
        Fett_Font = New Font("Arial", 12, FontStyle.Bold)
        KopfText_Font = New Font("Arial", 14, FontStyle.Regular)
        Bold_font = New Font("Arial", 16, FontStyle.Bold)

        ' Festlegung des Stiftes zur Punktübertragung und Lage.
        SBrushSchwarz = New SolidBrush(Color.Black)
        SBrushHell = New SolidBrush(Color.Gray)
        ' Farbe der Rahmen.
        Pen_Farbe_rand = New Pen(Color.Black)

        'Errechnung Spaltenbreite
        MaxSpaltBreite(0) = (Breite_Seite - Rand_links - Rand_rechts) * 0.25
        MaxSpaltBreite(1) = (Breite_Seite - Rand_links - Rand_rechts) * 0.45
        MaxSpaltBreite(2) = (Breite_Seite - Rand_links - Rand_rechts) * 0.15
        MaxSpaltBreite(3) = (Breite_Seite - Rand_links - Rand_rechts) * 0.15

        ' A standard row is the height of an "X" in the 12-point font plus 20%. Headers, month
        ' titles, totals and gaps advance by this amount, while data rows use the height measured
        ' by Drucken_ZeilenHoehe_Ermitteln.
        Zeilen_Hoehe = (e.Graphics.MeasureString("X", Zeilen_Font).Height * 1.2)

        ' The title names the default vehicle and, in the monthly view, the month name as well as
        ' the year; any language other than German or English gets the German text.
        If Optionen.Sprache = "Deutsch" Then
            If mnuMonat.Checked Then
                str_Text = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
            Else
                str_Text = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & Datum.Year & ")"
            End If
        Else
            If Optionen.Sprache = "English" Then
                If mnuMonat.Checked Then
                    str_Text = "Overview for " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                Else
                    str_Text = "Overview for " & Erm_FzgName(Optionen.DefFzgID) & " (" & Datum.Year & ")"
                End If
            Else
                If mnuMonat.Checked Then
                    str_Text = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                Else
                    str_Text = "Übersicht für " & Erm_FzgName(Optionen.DefFzgID) & " (" & Datum.Year & ")"
                End If
            End If
        End If

        ' GRAFIK Bereich mit der Aufschrift füllen.
        e.Graphics.FillRectangle(SBrushHell, Rect_Kopfzeile)

        ' GRAFIK Freiraum Rechteck in der Kopfzeile.
        e.Graphics.DrawRectangle(Pen_Farbe_rand, Rect_Kopfzeile)

        ' GRAFIK Lage Text in Kopfzeile.
        e.Graphics.DrawString(str_Text, Bold_font, SBrushSchwarz, Rand_links + ((Breite_Seite - Rand_links - Rand_rechts) - e.Graphics.MeasureString(str_Text, Bold_font).Width) / 2, Rand_oben + ((Rect_Kopfzeile.Height - e.Graphics.MeasureString(str_Text, Bold_font).Height) / 2))


        ' Abfrage ob Druckposition erste Seite
        If Page_aktuell <= 0 Then

            ' GRAFIK Rechteck zur Monatsdarstellung.
            e.Graphics.DrawRectangle(Pen_Farbe_rand, rect_Monat)

            ' GRAFIK Abfrage ob Monat / Jahr.
            If mnuMonat.Checked Then
                ' Page 0 is the summary page and lists no individual rows. DruckFertig stays False
                ' on it, so at least one list page always follows.
                Drucken_Monat_Gesamt(sender, e, rect_Monat)
            Else
                Drucken_Jahr_Gesamt(sender, e, rect_Monat)
            End If

            ' GRAFIK Rahmen für die Spesen.
            e.Graphics.DrawRectangle(Pen_Farbe_rand, Rect_Druckbereich2)

            ' GRAFIK Jahr oder Monatsübersicht Kraftst.
            If mnuMonat.Checked Then
                Drucken_Monat_Kraftst(sender, e, Rect_Druckbereich2)
            Else
                Drucken_Jahr_Kraftst(sender, e, Rect_Druckbereich2)
            End If

        Else
            ' From page 1 on, the monthly view prints the rows of ViewTabelleKostenAnzeige under
            ' one header row at the top of the list area.
            If mnuMonat.Checked Then

                ' Grafik Ausfüllhintergrund für Kopfzeile Druck.
                e.Graphics.FillRectangle(SBrushHell, Rect_Druckbereich1.Left, Rect_Druckbereich1.Top, Rect_Druckbereich1.Width, Zeilen_Hoehe)

                ' Durchlauf der Kopfspalten.
                For Temp_i = 0 To 3
                    ' Grafik Rahmen  Kopfzeile
                    e.Graphics.DrawRectangle(Pen_Farbe_rand, Rect_Druckbereich1.Left + Spalte_begin, Rect_Druckbereich1.Top, MaxSpaltBreite(Temp_i), Zeilen_Hoehe)

                    ' The four printed columns show table columns 0, 2, 3 and 4, so column 1 of
                    ' TabelleKostenAnzeige is not printed; the row data below use the same item
                    ' indexes.
                    If Temp_i = 0 Then
                        e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Temp_i).Caption, Zeilen_Font, SBrushSchwarz, Rect_Druckbereich1.Left + Spalte_begin, Rect_Druckbereich1.Top + Zeilen_Hoehe / 2 - e.Graphics.MeasureString("X", Zeilen_Font).Height / 2)
                    Else
                        e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Temp_i + 1).Caption, Zeilen_Font, SBrushSchwarz, Rect_Druckbereich1.Left + Spalte_begin, Rect_Druckbereich1.Top + Zeilen_Hoehe / 2 - e.Graphics.MeasureString("X", Zeilen_Font).Height / 2)
                    End If

                    ' Erhöhung der aktuellen Spaltenausgabe.
                    Spalte_begin = Spalte_begin + MaxSpaltBreite(Temp_i)

                Next

                ' weitere Punktverschiebung Druck
                Zeile_Y_Folgezeile = Rect_Druckbereich1.Top + Zeilen_Hoehe
                ' The header row counts towards the height used on this page.
                Folgezeile_Y = Zeilen_Hoehe

                ' The view is sorted before rows are read by position, so Zeile_aktuell counts
                ' sorted rows; the sort column name depends on the language.
                Select Case Optionen.Sprache
                    Case "Deutsch"
                        ViewTabelleKostenAnzeige.Sort = "Kostenart"
                    Case "English"
                        ViewTabelleKostenAnzeige.Sort = "Categorie"
                    Case Else
                        ViewTabelleKostenAnzeige.Sort = "Kostenart"
                End Select

                ' Durchlauf der Daten Druck
                Do
                    ' Abfrage ob Ende der Daten
                    If Zeile_aktuell > TabelleKosten.Rows.Count - 1 Then

                        ' Once every row is printed this page becomes the last one; with no rows
                        ' the list page shows only its header row.
                        DruckFertig = True
                        Exit Do

                    End If

                    ' Einlesung Daten in Druck Datenbereich
                    Zeile_DocAusw(0) = ViewTabelleKostenAnzeige(Zeile_aktuell).Item(0)
                    Zeile_DocAusw(1) = ViewTabelleKostenAnzeige(Zeile_aktuell).Item(2)
                    Zeile_DocAusw(2) = ViewTabelleKostenAnzeige(Zeile_aktuell).Item(3)
                    Zeile_DocAusw(3) = ViewTabelleKostenAnzeige(Zeile_aktuell).Item(4)

                    ' Erm endgültige höhe der Drucklinie.
                    Zeilen_Hoehe_Druck = Drucken_ZeilenHoehe_Ermitteln(MaxSpaltBreite, Zeile_DocAusw, Zeilen_Font, sender, e)

                    ' Addition der einzelnen Druckzeilenhöhe
                    Folgezeile_Y += Zeilen_Hoehe_Druck

                    ' Abfrage ob druckbar oder neue Seite.
                    If Folgezeile_Y > Rect_Druckbereich1.Height Then

                        ' A row that would cross the bottom of the list area is neither drawn nor
                        ' counted, so the next page starts with that row.
                        Exit Do

                    End If

                    ' Drucken der Zeile.
                    Drucken_Zeile(Rect_Druckbereich1.Left, Zeile_Y_Folgezeile, Zeilen_Font, Zeile_DocAusw, MaxSpaltBreite, False, sender, e)

                    ' Erhöhung Zeile um eins
                    Zeile_aktuell += 1

                Loop

            Else

                ' The yearly view walks the months from Monat_aktuell and fills the page until a
                ' title, row or total no longer fits. Folgezeile_Y starts at 0 here and counts the
                ' height used on this page.
                Zeile_Y_Folgezeile = Rect_Druckbereich1.Top
                ' On the first list page Zeile_aktuell still holds 0 from its initial or reset
                ' value, so it is set to -1 to force the first month's title and header.
                If Page_aktuell = 1 And Monat_aktuell = 0 Then
                    Zeile_aktuell = -1
                End If
                Do

                    ' The loop ends after the last month, or once month 11 has printed its total
                    ' during this call.
                    If Monat_aktuell > 11 Or (Monat_aktuell = 11 And DruckFertig) Then
                        Exit Do
                    End If

                    ' Each month has its own cost file, named by vehicle ID, year and month number
                    ' 1 to 12; month index 2 reads the file ending in "_<year>_3.km".
                    path = HomePfad & "Costs\" & Optionen.DefFzgID & "_Kosten_" & Datum.Year & "_" & (Monat_aktuell + 1) & ".km"
                    ' ExistDatei is preset to True and tested after Read_TempKosten. A missing
                    ' file, or a file without rows, skips the month entirely, with no title and no
                    ' total.
                    ExistDatei = True

                    Read_TempKosten(tmp_TabelleKosten, path, ExistDatei)

                    If ExistDatei And tmp_TabelleKosten.Rows.Count > 0 Then
                        ' A new view is built for each month's table and sorted by Kostenart; rows
                        ' are then read by their position in that order.
                        tmp_DataViewKosten = New DataView(tmp_TabelleKosten)
                        tmp_DataViewKosten.Sort = "Kostenart"
                        Do
                            If Zeile_aktuell < 0 Then
                                ' This reserves room for both the month title and the column
                                ' header before drawing either. If they don't fit, Zeile_aktuell
                                ' stays -1 and the next page starts this month again with its
                                ' header.
                                Folgezeile_Y += 2 * Zeilen_Hoehe
                                If Folgezeile_Y <= Rect_Druckbereich1.Height Then
                                    ' The title shows the two-digit month and the year, for
                                    ' example "03.<year>" for month index 2.
                                    e.Graphics.DrawString(Format(Monat_aktuell + 1, "00") & "." & Datum.Year, Fett_Font, SBrushSchwarz, Rect_Druckbereich1.Left, Zeile_Y_Folgezeile)
                                    Zeile_Y_Folgezeile += Zeilen_Hoehe

                                    ' The shaded strip is one standard row tall, spans the full
                                    ' list width and sits beneath the month title.
                                    e.Graphics.FillRectangle(SBrushHell, Rect_Druckbereich1.Left, Zeile_Y_Folgezeile, Rect_Druckbereich1.Width, Zeilen_Hoehe)

                                    For Temp_i = 0 To 3
                                        ' Grafik Rahmen  Kopfzeile
                                        e.Graphics.DrawRectangle(Pen_Farbe_rand, Rect_Druckbereich1.Left + Spalte_begin, Zeile_Y_Folgezeile, MaxSpaltBreite(Temp_i), Zeilen_Hoehe)

                                        If Temp_i = 0 Then
                                            e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Temp_i).Caption, Zeilen_Font, SBrushSchwarz, Rect_Druckbereich1.Left + Spalte_begin, Zeile_Y_Folgezeile + Zeilen_Hoehe / 2 - e.Graphics.MeasureString("X", Zeilen_Font).Height / 2)
                                        Else
                                            e.Graphics.DrawString(TabelleKostenAnzeige.Columns(Temp_i + 1).Caption, Zeilen_Font, SBrushSchwarz, Rect_Druckbereich1.Left + Spalte_begin, Zeile_Y_Folgezeile + Zeilen_Hoehe / 2 - e.Graphics.MeasureString("X", Zeilen_Font).Height / 2)
                                        End If

                                        ' Erhöhung der aktuellen Spaltenausgabe.
                                        Spalte_begin = Spalte_begin + MaxSpaltBreite(Temp_i)

                                    Next
                                    ' With title and header drawn, row 0 is next. Spalte_begin is
                                    ' cleared so the next month's header again starts at the left
                                    ' edge.
                                    Zeile_aktuell = 0
                                    Spalte_begin = 0
                                    Zeile_Y_Folgezeile += Zeilen_Hoehe
                                Else

                                    Exit Do

                                End If
                            Else

                                ' Past the last row, the month is closed with its total and a
                                ' one-row gap, and the inner loop ends so the outer loop can move
                                ' on to the next month.
                                If Zeile_aktuell >= tmp_TabelleKosten.Rows.Count Then

                                    Dim Summe As Single = 0.0F

                                    For i = 0 To tmp_TabelleKosten.Rows.Count - 1
                                        ' Berechne_Summe adds columns 4 and 5 of each row into
                                        ' Summe. A negative Summe counts as an error, so summing
                                        ' stops at the first negative result and the total prints
                                        ' as an error text.
                                        Berechne_Summe(Summe, tmp_TabelleKosten.Rows(i).Item(4), tmp_TabelleKosten.Rows(i).Item(5))
                                        If Summe < 0 Then
                                            Exit For
                                        End If
                                    Next

                                    Folgezeile_Y += Zeilen_Hoehe
                                    ' If the total doesn't fit, Zeile_aktuell keeps pointing past
                                    ' the last row, so the next page prints only this month's
                                    ' total.
                                    If Folgezeile_Y <= Rect_Druckbereich1.Height Then
                                        ' Month 11 is the last one. Setting the flag once its total
                                        ' is printed lets the outer loop stop after it.
                                        If Monat_aktuell >= 11 Then
                                            DruckFertig = True
                                        End If

                                        Select Case Optionen.Sprache
                                            Case "Deutsch"
                                                str_Summe = "Summe: "
                                            Case "English"
                                                str_Summe = "Total: "
                                            Case Else
                                                str_Summe = "Summe: "
                                        End Select

                                        ' The label ends at the right edge of the second column,
                                        ' the amount ends at the right edge of the third, and the
                                        ' currency name starts in the fourth, so the total lines
                                        ' up under the amount columns.
                                        e.Graphics.DrawString(str_Summe, Fett_Font, SBrushSchwarz, Rect_Druckbereich1.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1) - e.Graphics.MeasureString(str_Summe, Fett_Font).Width, Zeile_Y_Folgezeile)

                                        If Summe < 0 Then
                                            Select Case Optionen.Sprache
                                                Case "Deutsch"
                                                    e.Graphics.DrawString("Fehler", Fett_Font, SBrushSchwarz, Rect_Druckbereich1.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1), Zeile_Y_Folgezeile)
                                                Case "English"
                                                    e.Graphics.DrawString("Error", Fett_Font, SBrushSchwarz, Rect_Druckbereich1.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1), Zeile_Y_Folgezeile)
                                                Case Else
                                                    e.Graphics.DrawString("Fehler", Fett_Font, SBrushSchwarz, Rect_Druckbereich1.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1), Zeile_Y_Folgezeile)
                                            End Select
                                        Else
                                            ' The total is divided by the default currency's
                                            ' Faktor before formatting; a Summe of 150 with Faktor
                                            ' 1.5 prints as 100 with two decimals, followed by the
                                            ' currency name.
                                            Summe = Summe / Optionen.StdWaehrung.Faktor
                                            e.Graphics.DrawString(Format(Summe, "0.00"), Fett_Font, SBrushSchwarz, Rect_Druckbereich1.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1) + MaxSpaltBreite(2) - e.Graphics.MeasureString(Format(Summe, "0.00"), Fett_Font).Width, Zeile_Y_Folgezeile)
                                            e.Graphics.DrawString(Optionen.StdWaehrung.Name, Fett_Font, SBrushSchwarz, Rect_Druckbereich1.Left + MaxSpaltBreite(0) + MaxSpaltBreite(1) + MaxSpaltBreite(2), Zeile_Y_Folgezeile)
                                        End If
                                        Zeile_Y_Folgezeile += Zeilen_Hoehe


                                    Else
                                        ' drucken nicht mehr möglich 
                                        Exit Do
                                    End If

                                    ' This extra standard row leaves a gap before the next month's
                                    ' title.
                                    Zeile_Y_Folgezeile += Zeilen_Hoehe
                                    Folgezeile_Y += Zeilen_Hoehe

                                    Exit Do

                                End If

                                ' Einlesung Daten in Druck Datenbereich
                                Zeile_DocAusw(0) = tmp_DataViewKosten(Zeile_aktuell).Item(0)
                                ' Fuel rows merge distance and volume into one cell. With 450 and
                                ' 40 the text is "450 km (40 l)", with only 450 it is "450 km",
                                ' with only 40 it is "40 l", and with neither it is empty. Other
                                ' categories print column 2 unchanged.
                                If Zeile_DocAusw(0) = "Tanken" Or Zeile_DocAusw(0) = "Fuel" Then
                                    If tmp_DataViewKosten(Zeile_aktuell).Item(2) <> "" And tmp_DataViewKosten(Zeile_aktuell).Item(3) <> "" Then
                                        Zeile_DocAusw(1) = tmp_DataViewKosten(Zeile_aktuell).Item(2) & " km (" & tmp_DataViewKosten(Zeile_aktuell).Item(3) & " l)"
                                    ElseIf tmp_DataViewKosten(Zeile_aktuell).Item(2) <> "" And tmp_DataViewKosten(Zeile_aktuell).Item(3) = "" Then
                                        Zeile_DocAusw(1) = tmp_DataViewKosten(Zeile_aktuell).Item(2) & " km"
                                    ElseIf tmp_DataViewKosten(Zeile_aktuell).Item(2) = "" And tmp_DataViewKosten(Zeile_aktuell).Item(3) <> "" Then
                                        Zeile_DocAusw(1) = tmp_DataViewKosten(Zeile_aktuell).Item(3) & " l"
                                    Else
                                        Zeile_DocAusw(1) = ""
                                    End If
                                Else
                                    Zeile_DocAusw(1) = tmp_DataViewKosten(Zeile_aktuell).Item(2)
                                End If

                                ' Columns 4 and 5 of the file table fill the two right-hand cells;
                                ' these are the same columns that are summed for the month's
                                ' total.
                                Zeile_DocAusw(2) = tmp_DataViewKosten(Zeile_aktuell).Item(4)
                                Zeile_DocAusw(3) = tmp_DataViewKosten(Zeile_aktuell).Item(5)

                                ' Erm endgültige höhe der Drucklinie.
                                Zeilen_Hoehe_Druck = Drucken_ZeilenHoehe_Ermitteln(MaxSpaltBreite, Zeile_DocAusw, Zeilen_Font, sender, e)

                                ' Addition der einzelnen Druckzeilenhöhe
                                Folgezeile_Y += Zeilen_Hoehe_Druck

                                ' Abfrage ob druckbar oder neue Seite.
                                If Folgezeile_Y <= Rect_Druckbereich1.Height Then

                                    ' A row is drawn only when its measured height still fits
                                    ' within Rect_Druckbereich1.Height; otherwise Zeile_aktuell
                                    ' stays on that row for the next page.
                                    Drucken_Zeile(Rect_Druckbereich1.Left, Zeile_Y_Folgezeile, Zeilen_Font, Zeile_DocAusw, MaxSpaltBreite, False, sender, e)
                                    Zeile_aktuell += 1

                                Else
                                    Exit Do
                                End If
                            End If
                        Loop

                        ' The inner loop left because the page is full. Leaving here keeps
                        ' Monat_aktuell and Zeile_aktuell, so the next page resumes at the same
                        ' row.
                        If Folgezeile_Y > Rect_Druckbereich1.Height Then
                            Exit Do
                        End If

                    End If

                    ' Reached after a month's total, or at once for a skipped month. Zeile_aktuell
                    ' goes back to -1, so the next month starts with its title and header.
                    Monat_aktuell = Monat_aktuell + 1
                    If Monat_aktuell > 11 Then
                        DruckFertig = True
                    End If
                    Zeile_aktuell = -1

                Loop

            End If

        End If

        ' The footer sits 1.5% of the page height below the common bottom of both list areas.
        ' Pages are numbered from 1, so the summary page is page 1, and unknown languages get the
        ' German word.
        Select Case Optionen.Sprache
            Case "Deutsch"
                e.Graphics.DrawString("Seite " & Page_aktuell + 1, Text_Font, SBrushSchwarz, Rand_links, Rect_Druckbereich2.Bottom + (Hoehe_Seite * 0.015))
            Case "English"
                e.Graphics.DrawString("Page " & Page_aktuell + 1, Text_Font, SBrushSchwarz, Rand_links, Rect_Druckbereich2.Bottom + (Hoehe_Seite * 0.015))
            Case Else
                e.Graphics.DrawString("Seite " & Page_aktuell + 1, Text_Font, SBrushSchwarz, Rand_links, Rect_Druckbereich2.Bottom + (Hoehe_Seite * 0.015))
        End Select

        ' GRAFIK Druckbereich der Internetadresse Fußzeile rechte Seite
        e.Graphics.DrawString("www.autokosten.example", Text_Font, SBrushSchwarz, Breite_Seite - Rand_rechts - e.Graphics.MeasureString("www.autokosten.example", Text_Font).Width, Rect_Druckbereich2.Bottom + (Hoehe_Seite * 0.015))

        ' Abfrage des Endes der Zeile
        If DruckFertig Then
            ' Finishing a job resets all three position fields so the next job starts on the
            ' summary page. Otherwise only the page index moves on, and the month and row
            ' positions carry over to the next call.
            Zeile_aktuell = 0
            Page_aktuell = 0
            Monat_aktuell = 0
            e.HasMorePages = False
        Else
            Page_aktuell = Page_aktuell + 1
            e.HasMorePages = True
        End If

        ' The drawing objects are created anew for each page, so they are disposed here at the end
        ' of every call.
        Text_Font.Dispose() : Zeilen_Font.Dispose() : Fett_Font.Dispose() : KopfText_Font.Dispose() : Bold_font.Dispose() : SBrushSchwarz.Dispose() : SBrushHell.Dispose() : Pen_Farbe_rand.Dispose()
    End Sub

#End Region

End Class
