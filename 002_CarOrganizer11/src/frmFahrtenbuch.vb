''' <summary>
''' Keeps a monthly driving log for the default vehicle. The form takes trip entries (dates, times,
''' odometer readings, destination, purpose, visited people), lists them in a grid and prints them.
''' Entries live in TabelleFahrtenbuch; every add, change or remove acts on that table first, then
''' Update_TabelleAnzeigen_Fahrtenbuch rebuilds a separate display table with language-specific
''' column names and binds it to grdFahrtenbuch. Grid selection drives the Change and Remove
''' buttons: clicking away deselects all rows and disables them, and a new current cell selects its
''' row and enables them. Printing pages through the same table across PrintPage calls, keeping the
''' page and next row in static variables.
''' </summary>
Public Class frmFahrtenbuch

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs once when the form opens: optionally shows the notice dialog, applies the language
    ''' texts, and prefills the entry fields so a new trip can continue from the previous one.
    ''' </summary>
    Private Sub frmFahrtenbuch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim frm As New frmFahrtenbuchHinweis
        ' The notice form is shown modally only when HinwFahrtBuchAnz is set, and the rest of the
        ' setup waits until it is closed.
        If Optionen.HinwFahrtBuchAnz = True Then
            frm.ShowDialog()
        End If

        Sprache_Einst_Fahrtenbuch()

        ' Both date pickers start at the shared Datum value, which also supplies the month and
        ' year in the window title and on the printout.
        dtpStart.Value = Datum
        dtpEnde.Value = Datum

        'Uhrzeit setzen
        txtStartZeit.Text = Format(Now.Hour, "00") & ":" & Format(Now.Minute, "00")
        ' Both times get the current clock time as HH:MM with two-digit padding, e.g. 9:05 becomes
        ' "09:05"; the Add check later reads hours from characters 1-2 and minutes from characters
        ' 4-5 of this layout.
        txtEndeZeit.Text = Format(Now.Hour, "00") & ":" & Format(Now.Minute, "00")

        'Kilometerstand ermitteln
        If TabelleFahrtenbuch.Rows.Count = 0 Then
            ' With no entries yet, both odometer fields start from Erm_FzgKM for the default
            ' vehicle.
            txtKmStart.Text = Erm_FzgKM(Optionen.DefFzgID)
            txtKmEnde.Text = Erm_FzgKM(Optionen.DefFzgID)
        Else
            ' Otherwise they start at column 3, the end reading, of the last row by position, so a
            ' new trip continues where that entry ended.
            txtKmStart.Text = TabelleFahrtenbuch.Rows(TabelleFahrtenbuch.Rows.Count - 1)(3)
            txtKmEnde.Text = TabelleFahrtenbuch.Rows(TabelleFahrtenbuch.Rows.Count - 1)(3)
        End If

        'Tabelle anzeigen
        Update_TabelleAnzeigen_Fahrtenbuch()

        'buttons "ändern" uns "entfernen" deaktivieren
        cmdAendern.Enabled = False
        ' Change and Remove stay disabled until grdFahrtenbuch reports a current cell.
        cmdEntfernen.Enabled = False
    End Sub

#Region "Ereignisprozeduren"

    ''' <summary>
    ''' Clicking empty form space or the entry group box clears the grid selection and disables
    ''' Change and Remove, so those buttons act only on a freshly chosen row.
    ''' </summary>
    Private Sub frmFahrtenbuch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Deselektiere_Fahrtenbuch()
    End Sub

    Private Sub grpNeuerEintrag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpNeuerEintrag.Click
        Deselektiere_Fahrtenbuch()
    End Sub

    ''' <summary>
    ''' Keeps the end date from preceding the start date: moving the start past the end drags the
    ''' end along with it.
    ''' </summary>
    Private Sub dtpStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStart.ValueChanged
        If dtpEnde.Value < dtpStart.Value Then dtpEnde.Value = dtpStart.Value
    End Sub

    Private Sub dtpEnde_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnde.ValueChanged
        ' The same rule from the other side: an end set before the start snaps back to the start.
        ' Assigning dtpEnde.Value here raises this handler once more, but then the values are
        ' equal and nothing changes.
        If dtpEnde.Value < dtpStart.Value Then dtpEnde.Value = dtpStart.Value

    End Sub

    ''' <summary>
    ''' Selects the whole time text on click so the next keystrokes replace it.
    ''' </summary>
    Private Sub txtStartZeit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartZeit.Click
        txtStartZeit.SelectionStart = 0
        txtStartZeit.SelectionLength = txtStartZeit.Text.Length
    End Sub

    Private Sub txtEndeZeit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndeZeit.Click
        txtEndeZeit.SelectionStart = 0
        txtEndeZeit.SelectionLength = txtEndeZeit.Text.Length
    End Sub

    ''' <summary>
    ''' The caret position is saved before and restored after the text is written back, because
    ''' assigning Text moves the caret to the start. Kontr_TextBox_UhrZeit gets both values and may
    ''' change them before they are applied.
    ''' </summary>
    Private Sub txtStartZeit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartZeit.TextChanged
        Dim SelekStart As Integer = txtStartZeit.SelectionStart
        Dim InputText As String = txtStartZeit.Text
        Kontr_TextBox_UhrZeit(InputText, SelekStart)
        txtStartZeit.Text = InputText
        txtStartZeit.SelectionStart = SelekStart
    End Sub

    Private Sub txtEndeZeit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndeZeit.TextChanged
        Dim SelekStart As Integer = txtEndeZeit.SelectionStart
        Dim InputText As String = txtEndeZeit.Text
        Kontr_TextBox_UhrZeit(InputText, SelekStart)
        txtEndeZeit.Text = InputText
        txtEndeZeit.SelectionStart = SelekStart
    End Sub

    ''' <summary>
    ''' When focus leaves, Format_TextBox_Uhrzeit gets the chance to rewrite the typed time before
    ''' Add reads it.
    ''' </summary>
    Private Sub txtStartZeit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartZeit.Leave
        Dim InputText As String = txtStartZeit.Text
        Format_TextBox_Uhrzeit(InputText)
        txtStartZeit.Text = InputText
    End Sub

    Private Sub txtEndeZeit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndeZeit.Leave
        Dim InputText As String = txtEndeZeit.Text
        Format_TextBox_Uhrzeit(InputText)
        txtEndeZeit.Text = InputText
    End Sub

    ''' <summary>
    ''' Same pattern as the time boxes, with Kontr_TextBox_Integer applied to the odometer text.
    ''' </summary>
    Private Sub txtKmStart_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKmStart.TextChanged
        Dim SelekStart As Integer = txtKmStart.SelectionStart
        Dim InputText As String = txtKmStart.Text
        Kontr_TextBox_Integer(InputText, SelekStart)
        txtKmStart.Text = InputText
        txtKmStart.SelectionStart = SelekStart

    End Sub

    Private Sub txtKmEnde_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKmEnde.TextChanged
        Dim SelekStart As Integer = txtKmEnde.SelectionStart
        Dim InputText As String = txtKmEnde.Text
        Kontr_TextBox_Integer(InputText, SelekStart)
        txtKmEnde.Text = InputText
        txtKmEnde.SelectionStart = SelekStart

    End Sub

    ''' <summary>
    ''' Checks the entry fields in a fixed order, reports only the first failing rule and focuses
    ''' the field to fix. When all checks pass it builds a new row in TabelleFahrtenbuch, placed
    ''' after the selected row or at the end.
    ''' </summary>
    Private Sub cmdHinzufuegen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHinzufuegen.Click

        ' msg holds four texts indexed by the failing check: 0 incomplete, 1 odometer, 2 date, 3
        ' time. Any language other than English falls back to German.
        Dim msg(3) As String
        Dim Zeile As DataRow
        Dim iSelZeile As Integer

        Select Case Optionen.Sprache
            Case "Deutsch"
                msg(0) = "Eingabe ist unvollständig!"
                msg(1) = "Kilometereingabe ist falsch! Der km-Stand bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                msg(2) = "Datumseingabe ist falsch! Das Datum bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                msg(3) = "Zeitangabe ist falsch! Die Startzeit muss kleiner sein als die Endzeit."
            Case "English"
                msg(0) = "Input is incomplete!"
                msg(1) = "Mileageinput is false! The mileage at the beginning of the drive must be less than that at the end."
                msg(2) = "Dateinput ist false! The date at the beginning of the drive must be earlier than that at the end."
                msg(3) = "Timeinput is false! The time at the beginning of the drive must be earlier than that at the end."
            Case Else
                msg(0) = "Eingabe ist unvollständig!"
                msg(1) = "Kilometereingabe ist falsch! Der km-Stand bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                msg(2) = "Datumseingabe ist falsch! Das Datum bei Fahrtbeginn muss kleiner sein als bei Fahrtende."
                msg(3) = "Zeitangabe ist falsch! Die Startzeit muss kleiner sein als die Endzeit."
        End Select

        'Kontrolle der Eingaben
        If (txtReiseZweck.Text = "" And txtReiseZiel.Text = "" And txtBesPers.Text = "") Or txtKmStart.Text = "" Or txtKmEnde.Text = "" Then
            'Kontrolle auf Leerfelder
            MsgBox(msg(0), , MsgTitle)
            ' The check above needs both odometer readings but only one of destination, purpose
            ' and visited people. Focus goes to the first empty field in the order km start, km
            ' end, purpose; when only the three text fields are empty, purpose is focused.
            If txtKmStart.Text = "" Then
                txtKmStart.Focus()
            ElseIf txtKmEnde.Text = "" Then
                txtKmEnde.Focus()
            ElseIf txtReiseZweck.Text = "" Then
                txtReiseZweck.Focus()
            End If

        ElseIf CInt(txtKmStart.Text) >= CInt(txtKmEnde.Text) Then
            'Kontrolle auf Kilometerstand
            MsgBox(msg(1), , MsgTitle)
            ' The check above rejects an end reading equal to or lower than the start, so a
            ' zero-kilometre trip such as 12000 to 12000 is refused. The start field gets focus
            ' with its text selected for retyping.
            txtKmStart.Focus()
            txtKmStart.SelectionStart = 0
            txtKmStart.SelectionLength = txtKmStart.Text.Length

        ElseIf dtpStart.Value > dtpEnde.Value Then
            'Kontrolle auf Datum
            MsgBox(msg(2), , MsgTitle)
            ' The date check above rejects only a start later than the end; equal picker values go
            ' on to the time check.
            dtpStart.Focus()

        ElseIf CInt(Mid(txtStartZeit.Text, 1, 2)) > CInt(Mid(txtEndeZeit.Text, 1, 2)) And dtpStart.Value = dtpEnde.Value Or _
               CInt(Mid(txtStartZeit.Text, 1, 2)) = CInt(Mid(txtEndeZeit.Text, 1, 2)) And CInt(Mid(txtStartZeit.Text, 4, 2)) > CInt(Mid(txtEndeZeit.Text, 4, 2)) And dtpStart.Value = dtpEnde.Value Then
            'Kontrolle auf Zeit
            MsgBox(msg(3), , MsgTitle)
            ' With And binding tighter than Or, the time condition reads (start hour > end hour
            ' and equal picker values) or (equal hours, start minute > end minute and equal picker
            ' values). Times on differing picker values are not compared, and equal times pass:
            ' 10:30 to 10:30 is accepted, 10:45 to 10:30 on the same value is not.
            txtStartZeit.Focus()
        Else
            'Neue Zeile einfügen
            Zeile = TabelleFahrtenbuch.NewRow
            'Startzeit
            Zeile(0) = dtpStart.Value.Day & "." & dtpStart.Value.Month & " - " & txtStartZeit.Text
            'Endzeit
            Zeile(1) = dtpEnde.Value.Day & "." & dtpEnde.Value.Month & " - " & txtEndeZeit.Text
            'Km Start
            Zeile(2) = txtKmStart.Text
            'Km Ende
            Zeile(3) = txtKmEnde.Text

            ' Columns 0 and 1 hold day.month plus the time as text, without padding or year, e.g.
            ' "5.3 - 08:15"; columns 2 and 3 hold the readings as typed. Column 4 is end minus
            ' start, e.g. 12345 to 12420 gives "75", and the km check above keeps it positive.
            Zeile(4) = CStr(CInt(txtKmEnde.Text) - CInt(txtKmStart.Text))
            'Reiseziel
            Zeile(5) = txtReiseZiel.Text
            'Reisezweck
            Zeile(6) = txtReiseZweck.Text
            'Besuchte Personen
            Zeile(7) = txtBesPers.Text

            'Neue Zeile einfügen
            iSelZeile = Erm_SelZeile_Grd(grdFahrtenbuch, TabelleFahrtenbuch)

            ' A result of -1 is handled as no selection. With no selection or the last row
            ' selected, the row is appended; otherwise it goes directly below the selected row,
            ' e.g. selection 2 of 5 rows inserts at index 3.
            If iSelZeile = -1 Or iSelZeile = TabelleFahrtenbuch.Rows.Count - 1 Then
                TabelleFahrtenbuch.Rows.Add(Zeile)
            Else
                TabelleFahrtenbuch.Rows.InsertAt(Zeile, iSelZeile + 1)
            End If

            'Ladedaten aktualisieren
            iSelZeile = If(iSelZeile = -1, TabelleFahrtenbuch.Rows.Count - 1, iSelZeile + 1)
            ' The line above turns iSelZeile into the new row's index (Count - 1 when appended
            ' without selection, selection + 1 otherwise), so after the display is rebuilt the new
            ' entry is the one selected.
            Update_TabelleAnzeigen_Fahrtenbuch()

            'Neuen Eintrag selektieren
            grdFahrtenbuch.Select(iSelZeile)

            ' The next trip starts at this trip's end reading; the end field keeps its value, so
            ' the km check fails until a higher end reading is typed.
            txtKmStart.Text = txtKmEnde.Text

        End If

    End Sub

    ''' <summary>
    ''' A mouse press clears every row selection and disables Change and Remove; CurrentCellChanged
    ''' then selects the row of the newly current cell and enables them again.
    ''' </summary>
    Private Sub grdFahrtenbuch_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdFahrtenbuch.MouseDown
        Deselektiere_Fahrtenbuch()
    End Sub

    Private Sub grdFahrtenbuch_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdFahrtenbuch.CurrentCellChanged
        Dim iSelZeile As Integer

        ' The whole row of the current cell is selected, not just the cell, before Change and
        ' Remove are enabled.
        iSelZeile = grdFahrtenbuch.CurrentCell.RowNumber

        grdFahrtenbuch.Select(iSelZeile)

        cmdAendern.Enabled = True
        cmdEntfernen.Enabled = True

    End Sub

    ''' <summary>
    ''' Closing needs no saving step here, because add, change and remove have already acted on
    ''' TabelleFahrtenbuch.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAendern.Click

        Dim frm As New frmFahrtenbuchAendern
        ' Letzte gewählte Zeile ermitteln, übergeben und Ladedaten aktualisieren
        SelFahrtenbuchZeile = Erm_SelZeile_Grd(grdFahrtenbuch, TabelleFahrtenbuch)
        ' SelFahrtenbuchZeile, a value kept outside this class, is set above before the change
        ' dialog opens; with -1 no dialog is shown. Afterwards the display is rebuilt from
        ' TabelleFahrtenbuch and the same index is selected again.
        If SelFahrtenbuchZeile > -1 Then
            frm.ShowDialog()
            Update_TabelleAnzeigen_Fahrtenbuch()
            grdFahrtenbuch.Select(SelFahrtenbuchZeile)

        End If

        ' The dialog object is disposed whether or not it was shown.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes the selected entry after a Yes/No confirmation and keeps a selection at the same
    ''' position.
    ''' </summary>
    Private Sub cmdEntfernen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEntfernen.Click
        Dim SelZeile As Integer
        Dim strMsg As String

        SelZeile = Erm_SelZeile_Grd(grdFahrtenbuch, TabelleFahrtenbuch)

        If SelZeile > -1 Then
            Dim itmZuLoeschen As DataRow
            Select Case Optionen.Sprache
                Case "Deutsch"
                    strMsg = "Möchten Sie den selektierten Eintrag wirklich löschen?"
                Case "English"
                    strMsg = "Do you really want to delete the selected item?"
                Case Else
                    strMsg = "Möchten Sie den selektierten Eintrag wirklich löschen?"
            End Select
            ' Answering No leaves before anything is removed; the row is then fetched by index and
            ' removed as an object.
            If MsgBox(strMsg, MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.No Then Exit Sub
            itmZuLoeschen = TabelleFahrtenbuch.Rows(SelZeile)

            'Eintrag aus der Tabelle TabelleFahrtenbuch entfernen
            TabelleFahrtenbuch.Rows.Remove(itmZuLoeschen)

            'Tabellen anzeigen und Selektion anpassen
            Update_TabelleAnzeigen_Fahrtenbuch()
            If TabelleFahrtenbuch.Rows.Count > 0 Then
                ' If the deleted row was the last one, the new last row is selected, e.g. deleting
                ' index 3 of 4 selects index 2; otherwise the row that moved up into the freed
                ' position is selected. An emptied table gets no selection.
                If SelZeile = TabelleFahrtenbuch.Rows.Count Then SelZeile = TabelleFahrtenbuch.Rows.Count - 1
                grdFahrtenbuch.Select(SelZeile)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Printing starts only when there is at least one entry. The document name joins the vehicle
    ''' name with the year and unpadded month of Datum; the print dialog picks the printer, and
    ''' Print then raises PrintPage once per page.
    ''' </summary>
    Private Sub cmdDrucken_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDrucken.Click
        If TabelleFahrtenbuch.Rows.Count > 0 Then
            prtDocHaupt.DocumentName = "Fahrtenbuch_" & Erm_FzgName(Optionen.DefFzgID) & "_" & Datum.Year & "_" & Datum.Month
            dlgPrintHaupt.Document = prtDocHaupt
            If dlgPrintHaupt.ShowDialog = DialogResult.OK Then
                prtDocHaupt.Print()
            End If
        End If

    End Sub

#End Region

#Region "Subs"

    ''' <summary>
    ''' Sets the window title and all label and button texts for the chosen language, with German
    ''' for anything but English. The title names the default vehicle and the month and year of
    ''' Datum.
    ''' </summary>
    Private Sub Sprache_Einst_Fahrtenbuch()
        Select Case Optionen.Sprache
            Case "Deutsch"

                Me.Text = "Fahrtenbuch: " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                grpNeuerEintrag.Text = "Neuer Eintrag"
                lblStart.Text = "Start"
                lblEnde.Text = "Ende"
                lblKmStart.Text = "km Stand"
                lblKmEnde.Text = "km Stand"
                lblZiel.Text = "Reiseziel"
                lblZweck.Text = "Reisezweck"
                lblBesPersonen.Text = "Besuchte Personen"
                cmdHinzufuegen.Text = "Hinzufügen"
                cmdAendern.Text = "Ändern"
                cmdEntfernen.Text = "Entfernen"
                cmdDrucken.Text = "Drucken"

            Case "English"

                Me.Text = "Driver's log: " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                grpNeuerEintrag.Text = "New entry"
                lblStart.Text = "Start"
                lblEnde.Text = "Finish"
                lblKmStart.Text = "Mileage"
                lblKmEnde.Text = "Mileage"
                lblZiel.Text = "Destination"
                lblZweck.Text = "Purpose"
                lblBesPersonen.Text = "Visited people"
                cmdHinzufuegen.Text = "Add"
                cmdAendern.Text = "Change"
                cmdEntfernen.Text = "Remove"
                cmdDrucken.Text = "Print"

            Case Else

                Me.Text = "Fahrtenbuch: " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                grpNeuerEintrag.Text = "Neuer Eintrag"
                lblStart.Text = "Start"
                lblEnde.Text = "Ende"
                lblKmStart.Text = "km Stand"
                lblKmEnde.Text = "km Stand"
                lblZiel.Text = "Reiseziel"
                lblZweck.Text = "Reisezweck"
                lblBesPersonen.Text = "Besuchte Personen"
                cmdHinzufuegen.Text = "Hinzufügen"
                cmdAendern.Text = "Ändern"
                cmdEntfernen.Text = "Entfernen"
                cmdDrucken.Text = "Drucken"

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the display from scratch on each call: a new DataTable and a new DataView over it
    ''' replace the shared display variables, then every row of TabelleFahrtenbuch is copied in by
    ''' position. The grid shows this copy, not TabelleFahrtenbuch, so callers change the table
    ''' first and call this afterwards.
    ''' </summary>
    Private Sub Update_TabelleAnzeigen_Fahrtenbuch()
        Dim i As Integer
        Dim new_row As DataRow

        ' A fresh table each time means the column names match the current language and no rows
        ' from an earlier call remain.
        TabelleFahrtenbuchAnzeige = New DataTable("FahrtenbuchAnzeige")
        ViewTabelleFahrtenbuchAnzeige = New DataView(TabelleFahrtenbuchAnzeige)

        Select Case Optionen.Sprache
            Case "Deutsch"
                'Datentabelle mit Spalten beschicken
                TabelleFahrtenbuchAnzeige.Columns.Add("Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-gefahren")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reiseziel")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reisezweck")
                TabelleFahrtenbuchAnzeige.Columns.Add("Besuchte Personen")
                'Tabellenformat anpassen
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).HeaderText = "Start"
                ' TableStyles(0) must already hold at least eight column styles. Each MappingName
                ' below must equal a column name added above, because a column style is bound to
                ' its data by that name.
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).HeaderText = "Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).HeaderText = "km-Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).HeaderText = "km-Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).HeaderText = "km-gefahren"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).HeaderText = "Reiseziel"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).HeaderText = "Reisezweck"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).HeaderText = "Besuchte Personen"
                'Tabellenzuordnung festlegen
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).MappingName = "Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).MappingName = "Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).MappingName = "km-Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).MappingName = "km-Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).MappingName = "km-gefahren"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).MappingName = "Reiseziel"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).MappingName = "Reisezweck"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).MappingName = "Besuchte Personen"

            Case "English"
                'Datentabelle mit Spalten beschicken
                TabelleFahrtenbuchAnzeige.Columns.Add("Start")
                ' The English branch uses the same positions with English names; only column 7 has
                ' a header text ("Visited people") that differs from its column name ("People
                ' visited").
                TabelleFahrtenbuchAnzeige.Columns.Add("End")
                TabelleFahrtenbuchAnzeige.Columns.Add("Mileage-Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("Mileage-End")
                TabelleFahrtenbuchAnzeige.Columns.Add("Mileagediff.")
                TabelleFahrtenbuchAnzeige.Columns.Add("Destination")
                TabelleFahrtenbuchAnzeige.Columns.Add("Purpose")
                TabelleFahrtenbuchAnzeige.Columns.Add("People visited")
                'Tabellenformat anpassen
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).HeaderText = "Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).HeaderText = "End"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).HeaderText = "Mileage-Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).HeaderText = "Mileage-End"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).HeaderText = "Mileagediff."
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).HeaderText = "Destination"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).HeaderText = "Purpose"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).HeaderText = "Visited people"
                'Tabellenzuordnung festlegen
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).MappingName = "Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).MappingName = "End"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).MappingName = "Mileage-Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).MappingName = "Mileage-End"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).MappingName = "Mileagediff."
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).MappingName = "Destination"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).MappingName = "Purpose"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).MappingName = "People visited"
            Case Else
                'Datentabelle mit Spalten beschicken
                TabelleFahrtenbuchAnzeige.Columns.Add("Start")
                ' Any language other than English gets the German layout.
                TabelleFahrtenbuchAnzeige.Columns.Add("Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Start")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-Ende")
                TabelleFahrtenbuchAnzeige.Columns.Add("km-gefahren")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reiseziel")
                TabelleFahrtenbuchAnzeige.Columns.Add("Reisezweck")
                TabelleFahrtenbuchAnzeige.Columns.Add("Besuchte Personen")
                'Tabellenformat anpassen
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).HeaderText = "Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).HeaderText = "Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).HeaderText = "km-Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).HeaderText = "km-Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).HeaderText = "km-gefahren"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).HeaderText = "Reiseziel"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).HeaderText = "Reisezweck"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).HeaderText = "Besuchte Personen"
                'Tabellenzuordnung festlegen
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(0).MappingName = "Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(1).MappingName = "Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(2).MappingName = "km-Start"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(3).MappingName = "km-Ende"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(4).MappingName = "km-gefahren"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(5).MappingName = "Reiseziel"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(6).MappingName = "Reisezweck"
                grdFahrtenbuch.TableStyles(0).GridColumnStyles(7).MappingName = "Besuchte Personen"
        End Select

        'Existieren denn überhaupt Fahrtenbucheinträge?
        If TabelleFahrtenbuch.Rows.Count > 0 Then
            ' Columns 0 to 7 are copied by index, so TabelleFahrtenbuch needs at least eight
            ' columns in the order Add writes them. With no rows the display table stays empty but
            ' keeps its columns.
            For i = 0 To TabelleFahrtenbuch.Rows.Count - 1

                'Neue Zeile erzeugen
                new_row = TabelleFahrtenbuchAnzeige.NewRow()

                'Fahrtenbucheinräge alle übertragen
                new_row(0) = TabelleFahrtenbuch.Rows(i)(0)
                new_row(1) = TabelleFahrtenbuch.Rows(i)(1)
                new_row(2) = TabelleFahrtenbuch.Rows(i)(2)
                new_row(3) = TabelleFahrtenbuch.Rows(i)(3)
                new_row(4) = TabelleFahrtenbuch.Rows(i)(4)
                new_row(5) = TabelleFahrtenbuch.Rows(i)(5)
                new_row(6) = TabelleFahrtenbuch.Rows(i)(6)
                new_row(7) = TabelleFahrtenbuch.Rows(i)(7)

                'Neue Zeile hinzufügen
                TabelleFahrtenbuchAnzeige.Rows.Add(new_row)
            Next
        End If

        'Tabelle anzeigen und Refresh ausführen
        grdFahrtenbuch.DataSource = ViewTabelleFahrtenbuchAnzeige
        ' Binding the new view replaces the previous one; callers that want a row selected call
        ' grdFahrtenbuch.Select after this.
        grdFahrtenbuch.Refresh()

    End Sub

    ''' <summary>
    ''' Unselects every row index of the grid and disables Change and Remove. The buttons are
    ''' disabled only inside the loop, so with an empty table they keep their current state.
    ''' </summary>
    Private Sub Deselektiere_Fahrtenbuch()
        Dim i As Integer

        If TabelleFahrtenbuch.Rows.Count > 0 Then
            For i = 0 To TabelleFahrtenbuch.Rows.Count - 1 Step 1
                grdFahrtenbuch.UnSelect(i)
                cmdAendern.Enabled = False
                cmdEntfernen.Enabled = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Draws one page per call. pAktSeite (zero-based page) and iDruckZeile (next row to print) are
    ''' Static, so they survive between the PrintPage calls of a job; pSeitenMax is recounted on
    ''' every call. Each page gets a gray title box, a table header with as many rows as fit, a page
    ''' number and a wrapped notice text below the content.
    ''' </summary>
    Private Sub prtDocHaupt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prtDocHaupt.PrintPage

        Static pAktSeite As Integer
        Static pSeitenMax As Integer
        Static iDruckZeile As Integer

        Dim PaperHeight As Integer
        Dim PaperWidth As Integer
        Dim M_Left As Integer
        Dim M_Right As Integer
        Dim M_Top As Integer
        Dim M_Bottom As Integer
        Dim rect_Titel, rect_Inhalt As Rectangle

        Dim i As Integer
        Dim strPrintText As String

        Dim ColWidths(7) As Single
        Dim cols(7) As String
        Dim rowHeight As Single

        ' Every font, brush, pen and StringFormat created here is disposed at the end of the call.
        Dim RowsFont As New Font("Arial", 10, FontStyle.Regular)
        Dim HeadingFontGr As New Font("Arial", 12, FontStyle.Regular)
        Dim HeadingFontGr_Bold As New Font("Arial", 12, FontStyle.Bold)
        Dim HeadingFontB As New Font("Arial", 14, FontStyle.Regular)
        Dim TitleFont As New Font("Arial", 16, FontStyle.Bold)

        ' Color_Schwarz paints black and Color_Grau paints gray: the title box is filled gray and
        ' all text is drawn black.
        Dim Color_Schwarz As New SolidBrush(Color.Black)
        Dim Color_Grau As New SolidBrush(Color.Gray)
        Dim PenSchwarz As New Pen(Color.Black)

        Dim w As Integer

        Dim j As Integer

        Dim DruckLayout As New StringFormat(StringFormatFlags.LineLimit)

        Dim Zeichen As String
        Dim TextZeile As String = ""
        Dim Wort As String = ""

        Dim TitleLine As Single
        Dim rowHeightContent As Single

        Dim XPos, YPos As Single

        'Seitendefinition
        PaperWidth = prtDocHaupt.DefaultPageSettings.PaperSize.Width
        ' PaperWidth holds the sheet's PaperSize.Width and PaperHeight holds its Height, so
        ' PaperWidth is the horizontal extent and PaperHeight the vertical one. Sizes and margins
        ' are in hundredths of an inch, which matches the default unit of the print Graphics.
        PaperHeight = prtDocHaupt.DefaultPageSettings.PaperSize.Height

        'Seitenränder definieren
        M_Left = prtDocHaupt.DefaultPageSettings.Margins.Left
        M_Right = prtDocHaupt.DefaultPageSettings.Margins.Right
        M_Top = prtDocHaupt.DefaultPageSettings.Margins.Top
        M_Bottom = prtDocHaupt.DefaultPageSettings.Margins.Bottom

        'Querformat?
        With prtDocHaupt.DefaultPageSettings
            ' The measures are swapped before the title and content rectangles below are built
            ' from them. Example: A4 portrait (827 x 1169) with 100 margins gives a title of
            ' 627 x 58 and a content height of about 736.
            If .Landscape Then
                w = PaperWidth
                PaperWidth = PaperHeight
                PaperHeight = w
            End If
        End With

        'Rechteck für die Überschrift definieren
        rect_Titel = New Rectangle(M_Left, M_Top, PaperWidth - M_Left - M_Right, PaperHeight * 0.05)

        'Rechteck für den Inhalt definieren
        rect_Inhalt = New Rectangle(M_Left, M_Top + rect_Titel.Height + PaperHeight * 0.02, rect_Titel.Width, PaperHeight - M_Top - rect_Titel.Height - PaperHeight * 0.02 - M_Bottom - PaperHeight * 0.13)

        'Spaltenbreiten festlegen
        ColWidths(0) = (PaperWidth - M_Left - M_Right) * 0.0875
        ' The content box above starts 2% of the page height below the title and stops 13% above
        ' the bottom margin; that strip holds the page number (at +1%) and the notice (from +3%).
        ' The column fractions add up to exactly 1 (2 x 0.0875 + 3 x 0.1 + 3 x 0.175), e.g. a
        ' width of 627 gives about 54.9, 62.7 and 109.7.
        ColWidths(1) = (PaperWidth - M_Left - M_Right) * 0.0875
        ColWidths(2) = (PaperWidth - M_Left - M_Right) * 0.1
        ColWidths(3) = (PaperWidth - M_Left - M_Right) * 0.1
        ColWidths(4) = (PaperWidth - M_Left - M_Right) * 0.1
        ColWidths(5) = (PaperWidth - M_Left - M_Right) * 0.175
        ColWidths(6) = (PaperWidth - M_Left - M_Right) * 0.175
        ColWidths(7) = (PaperWidth - M_Left - M_Right) * 0.175

        'Beschriftung der Spaltenüberschrift festlegen (mit Tabellen abgleichen!)
        For i = 0 To 7
            ' The captions measured with the heading font give TitleLine, the header height that
            ' is subtracted from the content height whenever rows are fitted.
            cols(i) = TabelleFahrtenbuch.Columns(i).Caption
        Next

        'Höhe des Tabellenkopfs definieren
        TitleLine = Drucken_ZeilenHoehe_Ermitteln(ColWidths, cols, HeadingFontGr, sender, e)

        'Höhe des Tabellenrestes ermitteln
        pSeitenMax = 1
        ' Each row's values go into cols and the measured result is added as that row's height.
        For j = 0 To TabelleFahrtenbuch.Rows.Count - 1
            For i = 0 To 7
                cols(i) = TabelleFahrtenbuch.Rows(j)(i)
            Next
            ' Pages are counted as the loop below fills them: a row that reaches the available
            ' height starts the next page.
            rowHeightContent = rowHeightContent + Drucken_ZeilenHoehe_Ermitteln(ColWidths, cols, RowsFont, sender, e)
            ' Example: 650 units left after the header and rows 100 high: rows 1 to 6 total 600,
            ' row 7 reaches 700 >= 650, so page 2 begins with row 7's 100. The printing loop below
            ' uses the same test, so both agree on six rows per page.
            If rowHeightContent >= rect_Inhalt.Height - TitleLine Then pSeitenMax += 1 : rowHeightContent = Drucken_ZeilenHoehe_Ermitteln(ColWidths, cols, RowsFont, sender, e)
        Next

        ' The heading names the vehicle and the month and year of Datum; languages other than
        ' English get German.
        Select Case Optionen.Sprache

            Case "Deutsch"
                strPrintText = "Fahrtenbuch für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
            Case "English"
                strPrintText = "Driver's log for " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
            Case Else
                strPrintText = "Fahrtenbuch für " & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"

        End Select

        'Überschrift einzeichnen
        e.Graphics.FillRectangle(Color_Grau, rect_Titel)
        e.Graphics.DrawRectangle(PenSchwarz, rect_Titel)
        ' The title is centred in its box: x is the left margin plus half the width left over
        ' after the measured text, and y does the same within the box height.
        e.Graphics.DrawString(strPrintText, TitleFont, Color_Schwarz, M_Left + ((PaperWidth - M_Left - M_Right - (e.Graphics.MeasureString(strPrintText, TitleFont).Width)) / 2), M_Top + (rect_Titel.Height - e.Graphics.MeasureString(strPrintText, TitleFont).Height) / 2)

        'Seitenzahl einzeichnen: aktuelle Seite

        Select Case Optionen.Sprache

            Case "Deutsch"
                ' The page number shows pAktSeite + 1 of pSeitenMax, 1% of the page height below
                ' the content box, e.g. "Seite 2 von 3" on the second of three pages.
                e.Graphics.DrawString("Seite " & pAktSeite + 1 & " von " & pSeitenMax, HeadingFontGr, Color_Schwarz, M_Left, rect_Inhalt.Bottom + PaperHeight * 0.01)
            Case "English"
                e.Graphics.DrawString("Page " & pAktSeite + 1 & " of " & pSeitenMax, HeadingFontGr, Color_Schwarz, M_Left, rect_Inhalt.Bottom + PaperHeight * 0.01)
            Case Else
                e.Graphics.DrawString("Seite " & pAktSeite + 1 & " von " & pSeitenMax, HeadingFontGr, Color_Schwarz, M_Left, rect_Inhalt.Bottom + PaperHeight * 0.01)

        End Select

        'Text einzeichnen
        Select Case Optionen.Sprache
            Case "Deutsch"
                ' A fixed notice printed on every page below the page number; languages other than
                ' English get the German text.
                strPrintText = "Hinweis an das Finanzamt: Bei diesem Dokument handelt es sich um einen Ausdruck des elektronischen Fahrtenbuches von Talmera Software. Das Unternehmen Talmera Software garantiert hiermit, dass die Inhalte des Fahrtenbuches zwischen dem Absenden des Druckauftrages durch den Benutzer und dem tatsächlichen Ausdruck auf Papier nicht verändert werden können. D.h. der Inhalt dieses Ausdrucks entspricht in vollem Umfang dem vom Benutzer geführten elektronischen Fahrtenbuch."
            Case "English"
                strPrintText = "Comment for tax office: This document is a direct print of the electronical driver's log by Talmera Software. Talmera Software hereby guarantees that the contents of the log cannot be altered between sending the print job (by the user) and the actual paper print. I.e. this printout corresponds completely to the content of the users electronic driver's log. "
            Case Else
                strPrintText = "Hinweis an das Finanzamt: Bei diesem Dokument handelt es sich um einen Ausdruck des elektronischen Fahrtenbuches von Talmera Software. Das Unternehmen Talmera Software garantiert hiermit, dass die Inhalte des Fahrtenbuches zwischen dem Absenden des Druckauftrages durch den Benutzer und dem tatsächlichen Ausdruck auf Papier nicht verändert werden können. D.h. der Inhalt dieses Ausdrucks entspricht in vollem Umfang dem vom Benutzer geführten elektronischen Fahrtenbuch."

        End Select

        ' ZeichenPos is the 1-based character position in the notice text and TextZeilenNr the
        ' output line number. Words collect in Wort and are appended to TextZeile until the line
        ' would be wider than the title box, then the line is drawn.
        Dim ZeichenPos As Integer = 1
        Dim TextZeilenNr As Integer = 1

        Do
            ' Past the last character, whatever is still in TextZeile is drawn as the final line.
            If ZeichenPos = Len(strPrintText) + 1 Then
                ' Lines are spaced 1.2 times the height of "XX" in the row font. Because
                ' TextZeilenNr starts at 1, the first line sits one spacing below the point 3% of
                ' the page height under the content box.
                e.Graphics.DrawString(TextZeile, RowsFont, Color_Schwarz, M_Left, rect_Inhalt.Bottom + 0.03 * PaperHeight + (e.Graphics.MeasureString("XX", RowsFont).Height * 1.2 * TextZeilenNr))
                Exit Do
            End If

            Zeichen = Mid(strPrintText, ZeichenPos, 1)
            ' A word ends at a space or at the last character, which is added to the word first.
            ' If the word would make the line wider than the title box, the current line is drawn
            ' and the word starts the next one; otherwise it joins the line with one space. A line
            ' is also drawn when the space is the next-to-last character.
            If Zeichen = " " Or Len(strPrintText) = ZeichenPos Then
                If Len(strPrintText) = ZeichenPos Then
                    Wort = Wort & Zeichen
                End If
                If e.Graphics.MeasureString(TextZeile & " " & Wort, RowsFont).Width > rect_Titel.Width Or Len(strPrintText) = ZeichenPos + 1 Then
                    e.Graphics.DrawString(TextZeile, RowsFont, Color_Schwarz, M_Left, rect_Inhalt.Bottom + 0.03 * PaperHeight + (e.Graphics.MeasureString("XX", RowsFont).Height * 1.2 * TextZeilenNr))
                    TextZeilenNr = TextZeilenNr + 1
                    TextZeile = Wort
                Else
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
            ZeichenPos = ZeichenPos + 1

        Loop

        'Tabellenkopf einzeichnen
        For i = 0 To 7
            ' The drawn header uses the display table's captions, which default to the
            ' language-specific column names set in Update_TabelleAnzeigen_Fahrtenbuch.
            cols(i) = TabelleFahrtenbuchAnzeige.Columns(i).Caption
        Next

        XPos = M_Left
        YPos = rect_Inhalt.Top
        ' The header call differs from the row calls only by the heading font and True in place of
        ' False.
        Drucken_Zeile(XPos, YPos, HeadingFontGr, cols, ColWidths, True, sender, e)

        ' rowHeight counts only the rows on this page; TitleLine is subtracted from the available
        ' height and is not added here.
        rowHeight = 0

        'Solange noch platz ist, Zeilen einzeichnen
        Do
            ' Both branches load the row at iDruckZeile and add its height. Once the total reaches
            ' the available height they stop before drawing, so that row opens the next page. The
            ' last row ends the loop after it is drawn, leaving iDruckZeile one past the end.
            If iDruckZeile = TabelleFahrtenbuch.Rows.Count - 1 Then
                For i = 0 To 7
                    cols(i) = TabelleFahrtenbuch.Rows(iDruckZeile)(i)
                Next
                rowHeight = rowHeight + Drucken_ZeilenHoehe_Ermitteln(ColWidths, cols, RowsFont, sender, e)
                If rowHeight >= rect_Inhalt.Height - TitleLine Then Exit Do
                Drucken_Zeile(XPos, YPos, RowsFont, cols, ColWidths, False, sender, e)
                iDruckZeile = iDruckZeile + 1
                Exit Do
            Else
                For i = 0 To 7
                    cols(i) = TabelleFahrtenbuch.Rows(iDruckZeile)(i)
                Next
                rowHeight = rowHeight + Drucken_ZeilenHoehe_Ermitteln(ColWidths, cols, RowsFont, sender, e)
                If rowHeight >= rect_Inhalt.Height - TitleLine Then Exit Do
                Drucken_Zeile(XPos, YPos, RowsFont, cols, ColWidths, False, sender, e)
                iDruckZeile = iDruckZeile + 1

            End If

        Loop

        'Zahl der Seiten checken
        If pAktSeite >= pSeitenMax - 1 Then
            ' The end of the job is decided by the counted pages, not by iDruckZeile;
            ' resetting here lets the next print job start at row 0, page 1.
            iDruckZeile = 0
            pAktSeite = 0
            e.HasMorePages = False
        Else

            ' Otherwise the page counter advances and another PrintPage call follows at
            ' iDruckZeile; e.g. with pSeitenMax 3, the calls for pages 0 and 1 ask for more and
            ' the call for page 2 ends the job.
            pAktSeite = pAktSeite + 1
            e.HasMorePages = True

        End If

        RowsFont.Dispose() : HeadingFontGr.Dispose() : HeadingFontGr_Bold.Dispose() : HeadingFontB.Dispose() : TitleFont.Dispose() : Color_Schwarz.Dispose() : Color_Grau.Dispose() : PenSchwarz.Dispose() : DruckLayout.Dispose()
    End Sub

#End Region

End Class
