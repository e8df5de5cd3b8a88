' Keeps a one-month driver's log for the default vehicle: the user adds and removes trip entries
' in TabelleFahrtenbuch and can print the log page by page. Every change goes into
' TabelleFahrtenbuch first. Update_TabelleAnzeigen_Fahrtenbuch then rebuilds a separate display
' table in the same row order, so a row index taken from the grid (SelZeile) also indexes
' TabelleFahrtenbuch. New entries pass a chain of checks (completeness, km, date, time) before
' they are appended or inserted after the selected row. Printing runs through a PrintDocument that
' calls prtDocHaupt_PrintPage once per page, with SeitenNr and ZeilenNr carrying the page and the
' next row between calls. Messages, grid headers and printout fall back to German for any language
' other than "English".
Imports System.Drawing.Printing

Public Class frmFahrtenbuch

    ''' <summary>
    ''' Index of the selected row, valid for both the grid and TabelleFahrtenbuch because the
    ''' display rows are copied in the same order; -1 means no row. Set by a grid click, by adding
    ''' and by removing. Hinzufuegen reads it to choose the insert position and Entfernen reads it
    ''' to choose the row to delete.
    ''' </summary>
    Dim SelZeile As Integer = -1
    ''' <summary>
    ''' Zero-based number of the page being printed. It survives between PrintPage calls so the
    ''' footer can show SeitenNr + 1, and it goes back to 0 after the last page.
    ''' </summary>
    Dim SeitenNr As Integer
    ''' <summary>
    ''' Total page count. It is recomputed at the start of every PrintPage call from all rows, and
    ''' the end-of-page check compares SeitenNr with it.
    ''' </summary>
    Dim SeitenNum As Integer
    ''' <summary>
    ''' Index of the next TabelleFahrtenbuch row to print. It carries over from one page to the next
    ''' and is set back to 0 after the last page, so a second print starts again at the first row.
    ''' </summary>
    Dim ZeilenNr As Integer

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#Region "Events"

    Private Sub frmFahrtenbuch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim frmHinweis As New frmFahrtenbuchHinweis

        ' The hint dialog is modal, so the rest of the setup waits until the user closes it.
        If Optionen.HinwFahrtBuchAnz = True Then frmHinweis.ShowDialog()

        ' Captions and the window title are set before the fields and the grid are filled.
        Sprache_Einst_Fahrtenbuch()

        ' Both pickers start on Datum, whose month and year also bound the pickers and appear in
        ' the window title and the print heading.
        Me.dtpStart.Value = Datum

        Me.dtpEnde.Value = Datum

        ' Both pickers are limited to the month of Datum, from the 1st to its last day. Example: a
        ' Datum in February 2024 gives 29.02.2024.
        Me.dtpStart.MaxDate = New Date(Datum.Year, Datum.Month, DateTime.DaysInMonth(Datum.Year, Datum.Month))

        Me.dtpStart.MinDate = New Date(Datum.Year, Datum.Month, 1)

        Me.dtpEnde.MaxDate = New Date(Datum.Year, Datum.Month, DateTime.DaysInMonth(Datum.Year, Datum.Month))

        Me.dtpEnde.MinDate = New Date(Datum.Year, Datum.Month, 1)

        ' Both time boxes start at the current time in "HH:MM" form, e.g. 9:05 gives "09:05". The
        ' time check in cmdHinzufuegen_Click reads hours and minutes from fixed positions in this
        ' form.
        Me.txtStartZeit.Text = Format(Now.Hour, "00") & ":" & Format(Now.Minute, "00")

        Me.txtEndeZeit.Text = Format(Now.Hour, "00") & ":" & Format(Now.Minute, "00")

        ' With no entries yet, both km fields start at the mileage that Erm_FzgKM returns for the
        ' default vehicle. Otherwise they start at the end mileage (column 3) of the last row, so
        ' a new trip continues where the last one ended.
        If TabelleFahrtenbuch.Rows.Count = 0 Then
            Me.txtKmStart.Text = Erm_FzgKM(Optionen.DefFzgID)
            Me.txtKmEnde.Text = Erm_FzgKM(Optionen.DefFzgID)
        Else
            Me.txtKmStart.Text = TabelleFahrtenbuch.Rows(TabelleFahrtenbuch.Rows.Count - 1).Item(3)
            Me.txtKmEnde.Text = TabelleFahrtenbuch.Rows(TabelleFahrtenbuch.Rows.Count - 1).Item(3)
        End If

        ' Fills the grid from the entries already in TabelleFahrtenbuch.
        Update_TabelleAnzeigen_Fahrtenbuch()

    End Sub

    ''' <summary>
    ''' Keeps the end date from being earlier than the start date: moving the start past the end
    ''' drags the end along with it.
    ''' </summary>
    Private Sub dtpStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStart.ValueChanged

        If Me.dtpEnde.Value < Me.dtpStart.Value Then Me.dtpEnde.Value = Me.dtpStart.Value

    End Sub

    ''' <summary>
    ''' Same rule from the other side: an end date picked before the start snaps back to the start
    ''' date. Both handlers together keep the pickers in order.
    ''' </summary>
    Private Sub dtpEnde_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpEnde.ValueChanged

        If Me.dtpEnde.Value < Me.dtpStart.Value Then Me.dtpEnde.Value = Me.dtpStart.Value

    End Sub

    Private Sub txtStartZeit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartZeit.Click

        ' Selecting the whole text on click lets the next keystrokes replace the time instead of
        ' being inserted into it.
        Me.txtStartZeit.SelectionStart = 0
        Me.txtStartZeit.SelectionLength = txtStartZeit.Text.Length

    End Sub

    Private Sub txtEndeZeit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndeZeit.Click

        Me.txtEndeZeit.SelectionStart = 0
        Me.txtEndeZeit.SelectionLength = txtEndeZeit.Text.Length

    End Sub

    Private Sub txtStartZeit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartZeit.TextChanged

        ' Each edit of the start time goes to Kontr_TextBox_UhrZeit with the caret position.
        ' txtEndeZeit uses the same routine.
        Call Kontr_TextBox_UhrZeit(Me.txtStartZeit.Text, Me.txtStartZeit.SelectionStart)

    End Sub

    Private Sub txtEndeZeit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndeZeit.TextChanged

        Call Kontr_TextBox_UhrZeit(Me.txtEndeZeit.Text, Me.txtEndeZeit.SelectionStart)

    End Sub

    Private Sub txtStartZeit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartZeit.Leave

        ' On leaving the box the text goes to Format_TextBox_Uhrzeit. The later time check reads
        ' the hours from characters 1–2 and the minutes from characters 4–5.
        Call Format_TextBox_Uhrzeit(Me.txtStartZeit.Text)

    End Sub

    Private Sub txtEndeZeit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndeZeit.Leave

        Call Format_TextBox_Uhrzeit(Me.txtEndeZeit.Text)

    End Sub

    Private Sub txtKmStart_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKmStart.TextChanged

        ' Edits of both km boxes go to Kontr_TextBox_Integer. cmdHinzufuegen_Click later converts
        ' both texts with CInt.
        Call Kontr_TextBox_Integer(Me.txtKmStart.Text, Me.txtKmStart.SelectionStart)

    End Sub

    Private Sub txtKmEnde_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKmEnde.TextChanged

        Call Kontr_TextBox_Integer(Me.txtKmEnde.Text, Me.txtKmEnde.SelectionStart)

    End Sub

    Private Sub cmdHinzufuegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHinzufuegen.Click

        Dim Zeile As DataRow
        ' Four messages, indexes 0 to 3: incomplete input, km, date and time. Any language other
        ' than "English" gets the German texts.
        Dim Fehlermeldungen(3) As String

        Select Case Optionen.Sprache

            Case "Deutsch"
                Fehlermeldungen(0) = "Eingabe ist unvollständig!"
                Fehlermeldungen(1) = "Kilometereingabe ist falsch! Der km-Stand bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                Fehlermeldungen(2) = "Datumseingabe ist falsch! Das Datum bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                Fehlermeldungen(3) = "Zeitangabe ist falsch! Die Startzeit muss kleiner sein als die Endzeit."
            Case "English"
                Fehlermeldungen(0) = "Input is incomplete!"
                Fehlermeldungen(1) = "Mileageinput is false! The mileage at the beginning of the drive must be less than that at the end."
                Fehlermeldungen(2) = "Dateinput ist false! The date at the beginning of the drive must be earlier than that at the end."
                Fehlermeldungen(3) = "Timeinput is false! The time at the beginning of the drive must be earlier than that at the end."
            Case Else
                Fehlermeldungen(0) = "Eingabe ist unvollständig!"
                Fehlermeldungen(1) = "Kilometereingabe ist falsch! Der km-Stand bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                Fehlermeldungen(2) = "Datumseingabe ist falsch! Das Datum bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                Fehlermeldungen(3) = "Zeitangabe ist falsch! Die Startzeit muss kleiner sein als die Endzeit."
        End Select

        ' An entry is incomplete when either km value is missing, or when destination, purpose and
        ' visited people are all empty. Any one of those three texts is enough.
        If (Me.txtReiseZweck.Text = "" And Me.txtReiseZiel.Text = "" And Me.txtBesPers.Text = "") Or Me.txtKmStart.Text = "" Or Me.txtKmEnde.Text = "" Then
            MsgBox(Fehlermeldungen(0), , "CarOrganizer 1.0")
            ' Focus goes to the first empty field in this order. When both km boxes are filled,
            ' reaching this point means all three text fields are empty, so the purpose box gets
            ' the focus.
            If Me.txtKmStart.Text = "" Then
                Me.txtKmStart.Focus()
            ElseIf Me.txtKmEnde.Text = "" Then
                Me.txtKmEnde.Focus()
            ElseIf Me.txtReiseZweck.Text = "" Then
                Me.txtReiseZweck.Focus()
            End If
        ElseIf CInt(Me.txtKmStart.Text) >= CInt(Me.txtKmEnde.Text) Then
            MsgBox(Fehlermeldungen(1), , "CarOrganizer 1.0")
            Me.txtKmStart.Focus()
            Me.txtKmStart.SelectionStart = 0
            Me.txtKmStart.SelectionLength = Me.txtKmStart.Text.Length
        ElseIf Me.dtpStart.Value > Me.dtpEnde.Value Then
            MsgBox(Fehlermeldungen(2), , "CarOrganizer 1.0")
            Me.dtpStart.Focus()
        ElseIf (CInt(Mid(Me.txtStartZeit.Text, 1, 2)) > CInt(Mid(Me.txtEndeZeit.Text, 1, 2)) And Me.dtpStart.Value = Me.dtpEnde.Value) Or (CInt(Mid(Me.txtStartZeit.Text, 1, 2)) = CInt(Mid(Me.txtEndeZeit.Text, 1, 2)) And CInt(Mid(Me.txtStartZeit.Text, 4, 2)) > CInt(Mid(Me.txtEndeZeit.Text, 4, 2)) And Me.dtpStart.Value = Me.dtpEnde.Value) Then
            MsgBox(Fehlermeldungen(3), , "CarOrganizer 1.0")
            Me.txtStartZeit.Focus()
        Else
            Zeile = mdlDateiInOut.TabelleFahrtenbuch.NewRow()
            ' Start and end are stored as "day.month - time" with no leading zeros on day and
            ' month, e.g. 5 March at 08:15 gives "5.3 - 08:15". The year is not stored.
            Zeile.Item(0) = CStr(Me.dtpStart.Value.Day) & "." & CStr(Me.dtpStart.Value.Month) & " - " & Me.txtStartZeit.Text
            Zeile.Item(1) = CStr(Me.dtpEnde.Value.Day) & "." & CStr(Me.dtpEnde.Value.Month) & " - " & Me.txtEndeZeit.Text
            Zeile.Item(2) = Me.txtKmStart.Text
            Zeile.Item(3) = Me.txtKmEnde.Text
            ' Driven km is stored as text, e.g. 12620 − 12500 gives "120".
            Zeile.Item(4) = CStr(CInt(Me.txtKmEnde.Text) - CInt(Me.txtKmStart.Text))
            Zeile.Item(5) = Me.txtReiseZiel.Text
            Zeile.Item(6) = Me.txtReiseZweck.Text
            Zeile.Item(7) = Me.txtBesPers.Text

            ' With no row or the last row selected, the entry is appended. Otherwise it goes right
            ' after the selected row, e.g. SelZeile 2 puts it at index 3 and moves the later rows
            ' down by one.
            If SelZeile = -1 Or SelZeile = mdlDateiInOut.TabelleFahrtenbuch.Rows.Count - 1 Then
                mdlDateiInOut.TabelleFahrtenbuch.Rows.Add(Zeile)
            Else
                mdlDateiInOut.TabelleFahrtenbuch.Rows.InsertAt(Zeile, SelZeile + 1)
            End If

            ' SelZeile now indexes the new row, which is then highlighted in the rebuilt grid.
            SelZeile = TabelleFahrtenbuch.Rows.IndexOf(Zeile)

            ' The display copy has to be rebuilt before the grid can show and select the new row.
            Call Update_TabelleAnzeigen_Fahrtenbuch()

            Me.grdFahrtenbuch.Select(SelZeile)

            ' The end km becomes the start km of the next trip. Dates, times and texts are kept
            ' for the next entry.
            Me.txtKmStart.Text = Me.txtKmEnde.Text

        End If

    End Sub

    Private Sub grdFahrtenbuch_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdFahrtenbuch.MouseDown

        ' HitTest returns -1 when the click is not on a row. That clears SelZeile, so Hinzufuegen
        ' then appends and Entfernen does nothing.
        SelZeile = grdFahrtenbuch.HitTest(e.X, e.Y).Row

        If SelZeile > -1 Then
            ' All rows are unselected first, so at most one row stays highlighted.
            For I As Integer = 0 To TabelleFahrtenbuch.Rows.Count - 1
                Me.grdFahrtenbuch.UnSelect(I)
            Next

            ' Only a right click highlights the row here. SelZeile still records the row for other
            ' buttons, so adding and removing use it either way.
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                Me.grdFahrtenbuch.Select(SelZeile)
            End If

        End If

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Me.Close()

    End Sub

    Private Sub cmdEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEntfernen.Click

        Dim Boxtext As String
        Dim SelectedRow As DataRow

        ' Without a selected row the button does nothing.
        If SelZeile > -1 Then

            Select Case Optionen.Sprache

                Case "Deutsch"
                    Boxtext = "Möchten Sie den selektierten Eintrag wirklich löschen?"
                Case "English"
                    Boxtext = "Do you really want to delete the selected item?"
                Case Else
                    Boxtext = "Möchten Sie den selektierten Eintrag wirklich löschen?"

            End Select

            If MsgBox(Boxtext, MsgBoxStyle.YesNo, "CarOrganizer 1.0") = MsgBoxResult.No Then
                Exit Sub
            End If

            ' SelZeile is used directly as an index into TabelleFahrtenbuch because the display
            ' rows follow the same order.
            SelectedRow = TabelleFahrtenbuch.Rows(SelZeile)
            TabelleFahrtenbuch.Rows.Remove(SelectedRow)
            Update_TabelleAnzeigen_Fahrtenbuch()

            If TabelleFahrtenbuch.Rows.Count > 0 Then
                ' After deleting the last row, the selection moves up to the new last row.
                ' Otherwise the row that moved into the deleted index is selected. Example: with 5
                ' rows, deleting index 4 leaves 4 rows and SelZeile becomes 3.
                If SelZeile = TabelleFahrtenbuch.Rows.Count Then
                    SelZeile = TabelleFahrtenbuch.Rows.Count - 1
                End If
                grdFahrtenbuch.Select(SelZeile)
            Else
                SelZeile = -1
            End If
        End If

    End Sub

    Private Sub cmdDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrucken.Click

        ' An empty log is not printed. Print raises PrintPage once per page until a call sets
        ' HasMorePages to False.
        If TabelleFahrtenbuch.Rows.Count > 0 Then
            Me.dlgPrintHaupt.Document = Me.prtDocHaupt
            If Me.dlgPrintHaupt.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.prtDocHaupt.Print()
            End If
        End If
    End Sub

#End Region

#Region "Prozeduren"

    ''' <summary>
    ''' Sets the window title and captions for German or English. Any other language value leaves
    ''' the captions as they already are.
    ''' </summary>
    Private Sub Sprache_Einst_Fahrtenbuch()

        Select Case Optionen.Sprache

            Case "Deutsch"
                Me.Text = "Fahrtenbuch: " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                Me.grpNeuerEintrag.Text = "Neuer Eintrag"
                Me.lblStart.Text = "Start"
                Me.lblEnde.Text = "Ende"
                Me.lblKmStart.Text = "km Stand"
                Me.lblKmEnde.Text = "km Stand"
                Me.lblZiel.Text = "Reiseziel"
                Me.lblZweck.Text = "Reisezweck"
                Me.lblBesPersonen.Text = "Besuchte Personen"
                Me.cmdHinzufuegen.Text = "Hinzufügen"
                Me.cmdEntfernen.Text = "Entfernen"
                Me.cmdDrucken.Text = "Drucken"

            Case "English"
                Me.Text = "Driver's log: " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                Me.grpNeuerEintrag.Text = "New entry"
                Me.lblStart.Text = "Start"
                Me.lblEnde.Text = "Finish"
                Me.lblKmStart.Text = "Mileage"
                Me.lblKmEnde.Text = "Mileage"
                Me.lblZiel.Text = "Destination"
                Me.lblZweck.Text = "Purpose"
                Me.lblBesPersonen.Text = "Visited people"
                Me.cmdHinzufuegen.Text = "Add"
                Me.cmdEntfernen.Text = "Remove"
                Me.cmdDrucken.Text = "Print"

            Case Else

        End Select

    End Sub

    Private Sub Update_TabelleAnzeigen_Fahrtenbuch()

        ' Each call replaces the display table and its view with new objects. The grid is
        ' therefore always bound to a fresh copy of TabelleFahrtenbuch, and every change has to be
        ' followed by this call.
        TabelleFahrtenbuchAnzeige = New DataTable("FahrtenbuchAnzeige")
        ViewTabelleFahrtenbuchAnzeige = New DataView(TabelleFahrtenbuchAnzeige)

        ' Column names depend on the language. Each grid column style's MappingName is set to the
        ' same name, which ties the style's eight columns (indexes 0 to 7) to the new table's
        ' columns.
        Select Case Optionen.Sprache

            Case "Deutsch"
                TabelleFahrtenbuchAnzeige.Columns.Add("Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-gefahren")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reiseziel")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reisezweck")
                TabelleFahrtenbuchAnzeige.Columns.Add("Besuchte Personen")

                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).HeaderText = "Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).HeaderText = "Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).HeaderText = "km-Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).HeaderText = "km-Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).HeaderText = "km-gefahren"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).HeaderText = "Reiseziel"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).HeaderText = "Reisezweck"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).HeaderText = "Besuchte Personen"

                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).MappingName = "Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).MappingName = "Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).MappingName = "km-Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).MappingName = "km-Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).MappingName = "km-gefahren"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).MappingName = "Reiseziel"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).MappingName = "Reisezweck"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).MappingName = "Besuchte Personen"
            Case "English"
                TabelleFahrtenbuchAnzeige.Columns.Add("Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("End")
                TabelleFahrtenbuchAnzeige.Columns.Add("Mileage-Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("Mileage-End")
                TabelleFahrtenbuchAnzeige.Columns.Add("Mileagediff.")
                TabelleFahrtenbuchAnzeige.Columns.Add("Destination")
                TabelleFahrtenbuchAnzeige.Columns.Add("Purpose")
                TabelleFahrtenbuchAnzeige.Columns.Add("People visited")

                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).HeaderText = "Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).HeaderText = "End"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).HeaderText = "Mileage-Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).HeaderText = "Mileage-End"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).HeaderText = "Mileagediff."
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).HeaderText = "Destination"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).HeaderText = "Purpose"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).HeaderText = "Visited people"

                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).MappingName = "Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).MappingName = "End"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).MappingName = "Mileage-Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).MappingName = "Mileage-End"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).MappingName = "Mileagediff."
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).MappingName = "Destination"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).MappingName = "Purpose"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).MappingName = "People visited"

            Case Else
                TabelleFahrtenbuchAnzeige.Columns.Add("Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-gefahren")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reiseziel")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reisezweck")
                TabelleFahrtenbuchAnzeige.Columns.Add("Besuchte Personen")

                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).HeaderText = "Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).HeaderText = "Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).HeaderText = "km-Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).HeaderText = "km-Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).HeaderText = "km-gefahren"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).HeaderText = "Reiseziel"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).HeaderText = "Reisezweck"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).HeaderText = "Besuchte Personen"

                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).MappingName = "Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).MappingName = "Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).MappingName = "km-Start"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).MappingName = "km-Ende"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).MappingName = "km-gefahren"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).MappingName = "Reiseziel"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).MappingName = "Reisezweck"
                Me.grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).MappingName = "Besuchte Personen"
        End Select

        Dim I As Integer

        Dim Zeile As DataRow

        If TabelleFahrtenbuch.Rows.Count > 0 Then
            For I = 0 To TabelleFahrtenbuch.Rows.Count - 1
                Zeile = TabelleFahrtenbuchAnzeige.NewRow
                Zeile.Item(0) = TabelleFahrtenbuch.Rows(I).Item(0)
                Zeile.Item(1) = TabelleFahrtenbuch.Rows(I).Item(1)
                Zeile.Item(2) = TabelleFahrtenbuch.Rows(I).Item(2)
                Zeile.Item(3) = TabelleFahrtenbuch.Rows(I).Item(3)
                Zeile.Item(4) = TabelleFahrtenbuch.Rows(I).Item(4)
                Zeile.Item(5) = TabelleFahrtenbuch.Rows(I).Item(5)
                Zeile.Item(6) = TabelleFahrtenbuch.Rows(I).Item(6)
                Zeile.Item(7) = TabelleFahrtenbuch.Rows(I).Item(7)
                TabelleFahrtenbuchAnzeige.Rows.Add(Zeile)
            Next
        End If

        ' Binding the new view replaces whatever the grid showed before.
        Me.grdFahrtenbuch.DataSource = ViewTabelleFahrtenbuchAnzeige

    End Sub

    ''' <summary>
    ''' Draws one page: title band, column header, as many rows as fit starting at ZeilenNr, page
    ''' number and a wrapped note. It also decides whether another page follows.
    ''' </summary>
    Private Sub prtDocHaupt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prtDocHaupt.PrintPage
        Dim I, J As Integer
        Dim Druckzeile(7) As String
        Dim SeitenVerlaufFuss As String
        Dim Schriftf_10, Schriftf_12Std, Schriftf_12Fett, Schriftf_14, Schriftf_16 As Font
        Dim SchwarzerBrush, GrauerBrush As SolidBrush
        Dim StiftSchwarz As Pen
        Dim Woerter As String
        Dim Zeichen As String
        Dim TextZeile As String
        Dim Wort As String
        Dim Blattbreite, BlattHoehe As Integer
        Dim Oben, Unten, Links, Rechts As Integer
        Dim TitelBereich As Rectangle
        Dim InhaltsBereich As Rectangle

        Dim SpaltenBreite(7) As Single
        Dim DruckLayout As StringFormat
        Dim ZeilenHoeheSeite, ZeilenHoeheTotal As Single
        Dim ZeilenHöhe As Single
        Dim DruckPosX, DruckPosY As Single

        Dim Tausch As Integer

        ' PaperSize and Margins are given in hundredths of an inch. Every rectangle, column width
        ' and position below is built from these six values.
        Blattbreite = prtDocHaupt.DefaultPageSettings.PaperSize.Width
        BlattHoehe = prtDocHaupt.DefaultPageSettings.PaperSize.Height
        Links = prtDocHaupt.DefaultPageSettings.Margins.Left
        Rechts = prtDocHaupt.DefaultPageSettings.Margins.Right
        Oben = prtDocHaupt.DefaultPageSettings.Margins.Top
        Unten = prtDocHaupt.DefaultPageSettings.Margins.Bottom

        ' In landscape, width and height are swapped first, so that every value below is built
        ' from the landscape width and height.
        If prtDocHaupt.DefaultPageSettings.Landscape = True Then
            Tausch = Blattbreite
            Blattbreite = BlattHoehe
            BlattHoehe = Tausch
        End If

        ' The title band is 5% of the paper height. The body starts 2% below it and leaves 13% at
        ' the bottom for the page number and the note. Example: height 1169 with margins of 100
        ' gives a title 58 high, a body top at 181 and a body height of 736.
        TitelBereich = New Rectangle(Links, Oben, Blattbreite - Links - Rechts, BlattHoehe * 0.05)
        InhaltsBereich = New Rectangle(Links, Oben + TitelBereich.Height + BlattHoehe * 0.02, TitelBereich.Width, BlattHoehe - Oben - TitelBereich.Height - BlattHoehe * 0.02 - Unten - BlattHoehe * 0.13)

        ' Fonts, brushes and the pen are created on each call and disposed at its end.
        Schriftf_10 = New Font("Arial", 10, FontStyle.Regular)
        Schriftf_12Std = New Font("Arial", 12, FontStyle.Regular)
        Schriftf_12Fett = New Font("Arial", 12, FontStyle.Bold)
        Schriftf_14 = New Font("Arial", 14, FontStyle.Regular)
        Schriftf_16 = New Font("Arial", 16, FontStyle.Bold)
        SchwarzerBrush = New SolidBrush(Color.Black)
        GrauerBrush = New SolidBrush(Color.Gray)
        StiftSchwarz = New Pen(Color.Black)
        DruckLayout = New StringFormat(StringFormatFlags.LineLimit)

        ' The eight fractions add up to 1.0, so the columns fill the printable width exactly.
        ' Example: 627 printable units give 54.9, 62.7 and 109.7 for the three widths.
        SpaltenBreite(0) = (Blattbreite - Links - Rechts) * 0.0875
        SpaltenBreite(1) = (Blattbreite - Links - Rechts) * 0.0875
        SpaltenBreite(2) = (Blattbreite - Links - Rechts) * 0.1
        SpaltenBreite(3) = (Blattbreite - Links - Rechts) * 0.1
        SpaltenBreite(4) = (Blattbreite - Links - Rechts) * 0.1
        SpaltenBreite(5) = (Blattbreite - Links - Rechts) * 0.175
        SpaltenBreite(6) = (Blattbreite - Links - Rechts) * 0.175
        SpaltenBreite(7) = (Blattbreite - Links - Rechts) * 0.175

        ' The header row height is measured from TabelleFahrtenbuch's column captions in the
        ' 12-point font. Data rows are measured in the 10-point font.
        For J = 0 To 7
            Druckzeile(J) = TabelleFahrtenbuch.Columns.Item(J).Caption
        Next

        ZeilenHoeheSeite = Drucken_ZeilenHoehe_Ermitteln(SpaltenBreite, Druckzeile, Schriftf_12Std, sender, e)

        ' The count starts at one page. ZeilenHoeheTotal is a local, so it starts at 0 on each
        ' call.
        SeitenNum = 1
        For I = 0 To TabelleFahrtenbuch.Rows.Count - 1
            For J = 0 To 7
                Druckzeile(J) = TabelleFahrtenbuch.Rows(I).Item(J)
            Next
            ZeilenHoeheTotal += Drucken_ZeilenHoehe_Ermitteln(SpaltenBreite, Druckzeile, Schriftf_10, sender, e)
            ' Pages are counted as the loop below fills them: a row that does not fit starts the
            ' next page. The end-of-page check below stops on this value.
            If ZeilenHoeheTotal >= InhaltsBereich.Height - ZeilenHoeheSeite Then SeitenNum += 1 : ZeilenHoeheTotal = Drucken_ZeilenHoehe_Ermitteln(SpaltenBreite, Druckzeile, Schriftf_10, sender, e)
        Next

        Select Case Optionen.Sprache

            Case "Deutsch"
                Woerter = "Fahrtenbuch für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
            Case "English"
                Woerter = "Driver's log for " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
            Case Else
                Woerter = "Fahrtenbuch für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"

        End Select

        e.Graphics.FillRectangle(GrauerBrush, TitelBereich)
        e.Graphics.DrawRectangle(StiftSchwarz, TitelBereich)
        ' The heading is centred across the printable width and vertically in the title band,
        ' using its measured size. Example: a heading 300 wide on 627 units starts at Links +
        ' 163.5.
        e.Graphics.DrawString(Woerter, Schriftf_16, SchwarzerBrush, Links + (Blattbreite - Links - Rechts - e.Graphics.MeasureString(Woerter, Schriftf_16).Width) / 2, Oben + (TitelBereich.Height - e.Graphics.MeasureString(Woerter, Schriftf_16).Height) / 2)

        Select Case Optionen.Sprache

            Case "Deutsch"
                ' The footer shows this page's number out of SeitenNum, 1% of the paper height
                ' below the body.
                e.Graphics.DrawString("Seite " & SeitenNr + 1 & " von " & SeitenNum, Schriftf_12Std, SchwarzerBrush, Links, InhaltsBereich.Bottom + BlattHoehe * 0.01)
            Case "English"
                e.Graphics.DrawString("Page " & SeitenNr + 1 & " of " & SeitenNum, Schriftf_12Std, SchwarzerBrush, Links, InhaltsBereich.Bottom + BlattHoehe * 0.01)
            Case Else
                e.Graphics.DrawString("Seite " & SeitenNr + 1 & " von " & SeitenNum, Schriftf_12Std, SchwarzerBrush, Links, InhaltsBereich.Bottom + BlattHoehe * 0.01)

        End Select

        Select Case Optionen.Sprache

            Case "Deutsch"
                SeitenVerlaufFuss = "Hinweis an das Finanzamt: Bei diesem Dokument handelt es sich um einen Ausdruck des elektronischen Fahrtenbuches von Talmera Software. Das Unternehmen Talmera Software garantiert hiermit, dass die Inhalte des Fahrtenbuches zwischen dem Absenden des Druckauftrages durch den Benutzer und dem tatsächlichen Ausdruck auf Papier nicht verändert werden können. D.h. der Inhalt dieses Ausdrucks entspricht in vollem Umfang dem vom Benutzer geführten elektronischen Fahrtenbuch."
            Case "English"
                SeitenVerlaufFuss = "Comment for tax office: This document is a direct print of the electronical driver's log by Talmera Software. Talmera Software hereby guarantees that the contents of the log cannot be altered between sending the print job (by the user) and the actual paper print. I.e. this printout corresponds completely to the content of the users electronic driver's log. "
            Case Else
                SeitenVerlaufFuss = "Hinweis an das Finanzamt: Bei diesem Dokument handelt es sich um einen Ausdruck des elektronischen Fahrtenbuches von Talmera Software. Das Unternehmen Talmera Software garantiert hiermit, dass die Inhalte des Fahrtenbuches zwischen dem Absenden des Druckauftrages durch den Benutzer und dem tatsächlichen Ausdruck auf Papier nicht verändert werden können. D.h. der Inhalt dieses Ausdrucks entspricht in vollem Umfang dem vom Benutzer geführten elektronischen Fahrtenbuch."
        End Select


        ' Word wrap for the tax office note. Characters build a word in Wort. At each space
        ' the word joins the line in TextZeile, unless the line would get wider than the title
        ' band; then the line is drawn and the word starts the next one. Line J is drawn J × 1.2
        ' line heights below a point 3% of the paper height under the body.
        Wort = ""
        I = 1
        J = 1
        Do
            If I = Len(SeitenVerlaufFuss) + 1 Then
                e.Graphics.DrawString(TextZeile, Schriftf_10, SchwarzerBrush, Links, InhaltsBereich.Bottom + 0.03 * BlattHoehe + (e.Graphics.MeasureString("XX", Schriftf_10).Height * 1.2 * J))
                Exit Do
            End If
            Zeichen = Mid(SeitenVerlaufFuss, I, 1)
            ' A word ends at a space or at the last character. The last character is added to the
            ' word first, because no space follows it.
            If Zeichen = " " Or Len(SeitenVerlaufFuss) = I Then
                If Len(SeitenVerlaufFuss) = I Then
                    Wort = Wort & Zeichen
                End If
                If e.Graphics.MeasureString(TextZeile & " " & Wort, Schriftf_10).Width > TitelBereich.Width Or Len(SeitenVerlaufFuss) = (I + 1) Then
                    e.Graphics.DrawString(TextZeile, Schriftf_10, SchwarzerBrush, Links, InhaltsBereich.Bottom + 0.03 * BlattHoehe + (e.Graphics.MeasureString("XX", Schriftf_10).Height * 1.2 * J))
                    J += 1
                    TextZeile = Wort
                Else
                    ' The first word of a line is taken without a leading space.
                    If TextZeile <> "" Then
                        TextZeile = TextZeile & " " & Wort
                    Else
                        TextZeile = Wort
                    End If
                End If
                Wort = ""
            Else
                Wort = Wort & Zeichen
            End If
            I += 1
        Loop

        ' The printed header uses the display table's captions, i.e. the column names of the
        ' current language.
        For J = 0 To 7
            Druckzeile(J) = TabelleFahrtenbuchAnzeige.Columns.Item(J).Caption
        Next

        DruckPosX = Links
        DruckPosY = InhaltsBereich.Top
        ' The header row is drawn in the 12-point font with the True flag. The data rows below use
        ' False and the 10-point font.
        Drucken_Zeile(DruckPosX, DruckPosY, Schriftf_12Std, Druckzeile, SpaltenBreite, True, sender, e)

        ' ZeilenHöhe sums the heights of the rows placed on this page. It is checked against the
        ' same limit as the page count loop: body height minus header height.
        ZeilenHöhe = 0
        Do
            ' The last row is drawn only if it fits, and the loop ends either way, so no index
            ' past the table is read. If it does not fit, ZeilenNr stays on it and the next page
            ' prints it.
            If ZeilenNr = TabelleFahrtenbuch.Rows.Count - 1 Then
                For J = 0 To 7
                    Druckzeile(J) = TabelleFahrtenbuch.Rows(ZeilenNr).Item(J)
                Next
                ZeilenHöhe += Drucken_ZeilenHoehe_Ermitteln(SpaltenBreite, Druckzeile, Schriftf_10, sender, e)
                If ZeilenHöhe < InhaltsBereich.Height - ZeilenHoeheSeite Then
                    Drucken_Zeile(DruckPosX, DruckPosY, Schriftf_10, Druckzeile, SpaltenBreite, False, sender, e)
                    ZeilenNr += 1
                End If
                Exit Do
            Else
                For J = 0 To 7
                    Druckzeile(J) = TabelleFahrtenbuch.Rows(ZeilenNr).Item(J)
                Next
                ZeilenHöhe += Drucken_ZeilenHoehe_Ermitteln(SpaltenBreite, Druckzeile, Schriftf_10, sender, e)
                ' Rows are drawn while the running height stays under the limit. The first row
                ' that does not fit ends the page without advancing ZeilenNr, so it heads the next
                ' page.
                If ZeilenHöhe < (InhaltsBereich.Height - ZeilenHoeheSeite) Then
                    Drucken_Zeile(DruckPosX, DruckPosY, Schriftf_10, Druckzeile, SpaltenBreite, False, sender, e)
                    ZeilenNr += 1
                Else
                    Exit Do
                End If
            End If
        Loop

        ' When this is the last of SeitenNum pages, both counters are reset for the next print job
        ' and printing stops. Otherwise the page number advances and the document asks for another
        ' PrintPage call.
        If SeitenNr >= SeitenNum - 1 Then
            ZeilenNr = 0
            SeitenNr = 0
            e.HasMorePages = False
        Else
            SeitenNr += 1
            e.HasMorePages = True
        End If

        ' Releases the GDI objects created for this page, since each call makes its own.
        Schriftf_10.Dispose() : Schriftf_12Std.Dispose() : Schriftf_12Fett.Dispose() : Schriftf_14.Dispose() : Schriftf_16.Dispose() : SchwarzerBrush.Dispose() : GrauerBrush.Dispose() : StiftSchwarz.Dispose() : DruckLayout.Dispose()
    End Sub
    
#End Region

End Class
