''' <summary>
''' Options dialog in which the user edits vehicles, currencies and general settings on private
''' copies of the shared state, so nothing reaches the rest of the program until OK. Load copies
''' Optionen, Fahrzeuge, Waehrung and LoeschenFzgID into the Temp variables with the Swap_ helpers.
''' Every handler after that reads and writes only those copies. OK copies them back the other way,
''' and Cancel just closes, which discards them. Show_Fzg and Show_Waehr rebuild the list boxes from
''' the Temp arrays in array order, so a list's SelectedIndex is used directly as the array index.
''' Removed vehicles are not forgotten: their IDs collect in TempLoeschenFzgID and steer the IDs
''' given to new vehicles.
''' </summary>
Public Class frmOptionen

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu

    End Sub


    'Form_Load:
    '----------
    Private Sub frmOptionen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verweis auf Formular übergeben
        FormOptionen = Me

        'Tempvariable mit aktuellen Werten beschreiben
        Swap_Optionen(Optionen, TempOptionen)
        Swap_Fzg(Fahrzeuge, TempFahrzeuge)
        Swap_Waehrungen(Waehrung, TempWaehrungen)
        ' The removal list is copied too, so IDs already in LoeschenFzgID still count when a new
        ' vehicle's ID is chosen.
        Swap_LoeschenFzgID(LoeschenFzgID, TempLoeschenFzgID)

        'Sprache einstellen
        Sprache_Einstellen_Optionen()

        'Controls beim Laden einstellen
        rdbBenzin.Checked = True
        ' Nothing is selected yet, so editing starts disabled; lstFzg_SelectedIndexChanged enables
        ' it once a row is chosen.
        cmdFzgBearbeiten.Enabled = False
        ' Show_Fzg and Show_Waehr build their lists from the Temp arrays, so they must run after
        ' the copies above.
        Show_Fzg()
        Show_Waehr()

        'comboBox_Spache mit Werten aufüllen
        cmbSprache.Items.Add("Deutsch")
        cmbSprache.Items.Add("English")
        ' Setting the selection raises cmbSprache_SelectedIndexChanged, which writes the same
        ' value back into TempOptionen.Sprache.
        cmbSprache.SelectedItem = TempOptionen.Sprache 'aktuellen wert setzen

        'Allgemein einstellen
        chkBemSpeichern.Checked = TempOptionen.BemSpeichern
        ' Any CheckedChanged event raised by these assignments only writes the same value back
        ' into TempOptionen.
        chkHinweise.Checked = TempOptionen.HinwAnz
        ' Reset on each opening so that a history clear requested in an earlier dialog is not
        ' requested again; only cmdBemLoeschen sets it again.
        TempBemerkungenLoeschen = False
    End Sub

    'Buttons:
    '--------
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The copies now run from the Temp variables back into the shared ones, and from here on
        ' the edited state is what the rest of the program sees.
        Swap_Optionen(TempOptionen, Optionen)
        Swap_Waehrungen(TempWaehrungen, Waehrung)
        Swap_Fzg(TempFahrzeuge, Fahrzeuge)
        Swap_LoeschenFzgID(TempLoeschenFzgID, LoeschenFzgID)
        ' The history is not cleared here; only the request flag is handed on to the shared
        ' BemerkungenLoeschen.
        BemerkungenLoeschen = TempBemerkungenLoeschen

        Me.Close() 'Fenster schließen
    End Sub

    ''' <summary>
    ''' Cancel closes without copying back, so every edit held in the Temp variables is dropped;
    ''' they are overwritten on the next Load.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.Close() 'Fenster schließen
    End Sub

#Region " cmdFzg "    'Buttons/Textboxen für Fahrzeugverwaltung

    ''' <summary>
    ''' A vehicle is added only when name, mileage and year are all filled; otherwise the click does
    ''' nothing.
    ''' </summary>
    Private Sub cmdFzgHinzufuegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFzgHinzufuegen.Click
        If txtFzgName.Text <> "" And txtKmStand.Text <> "" And cmbBaujahr.Text <> "" Then

            'Falls Array noch "Nothing" ist, erstmals auslesen; sonst UBound()+1 neue Eingabe
            If IsNothing(TempFahrzeuge) = True Then
                ' An empty vehicle array is Nothing rather than zero-length, so the first vehicle
                ' creates it with one slot.
                ReDim TempFahrzeuge(0) 'Arraygröße 0+1=1

                TempFahrzeuge(0).Name = txtFzgName.Text
                'Kraftstofftyp überprüfen und eintragen
                If rdbBenzin.Checked = True Then
                    TempFahrzeuge(0).Kraftstoff = "Benzin"
                Else : TempFahrzeuge(0).Kraftstoff = "Diesel"
                End If
                TempFahrzeuge(0).KmStand = txtKmStand.Text
                TempFahrzeuge(0).Baujahr = cmbBaujahr.Text
                TempFahrzeuge(0).ID = 1
                ' A new vehicle never takes the ID of one removed in this dialog, whose files are deleted after OK.
                If Not IsNothing(TempLoeschenFzgID) Then TempFahrzeuge(0).ID = Linq.Enumerable.Max(TempLoeschenFzgID) + 1

                ' The first vehicle becomes the default vehicle, as there is no other to choose.
                TempOptionen.DefFzgID = TempFahrzeuge(0).ID
            Else
                ReDim Preserve TempFahrzeuge(UBound(TempFahrzeuge) + 1) 'Arraygröße aktuell +1

                TempFahrzeuge(UBound(TempFahrzeuge)).Name = txtFzgName.Text
                'Kraftstofftyp überprüfen und eintragen
                If rdbBenzin.Checked = True Then
                    TempFahrzeuge(UBound(TempFahrzeuge)).Kraftstoff = "Benzin"
                Else : TempFahrzeuge(UBound(TempFahrzeuge)).Kraftstoff = "Diesel"
                End If
                TempFahrzeuge(UBound(TempFahrzeuge)).KmStand = txtKmStand.Text
                TempFahrzeuge(UBound(TempFahrzeuge)).Baujahr = cmbBaujahr.Text
                'ID einfach einfach um eins erhöhen (brauchen ID's eh nicht neu nummerieren)
                TempFahrzeuge(UBound(TempFahrzeuge)).ID = TempFahrzeuge(UBound(TempFahrzeuge) - 1).ID + 1
                ' The new ID is one above the last entry's ID but also above every removed ID.
                ' Example: IDs 3 and 5 in the list and 7 on the removal list give 5+1=6, then
                ' Max(6, 7+1)=8, so the new vehicle gets 8.
                If Not IsNothing(TempLoeschenFzgID) Then TempFahrzeuge(UBound(TempFahrzeuge)).ID = Math.Max(TempFahrzeuge(UBound(TempFahrzeuge)).ID, Linq.Enumerable.Max(TempLoeschenFzgID) + 1)
            End If

            'Allgemein
            Show_Fzg() 'Anzeige aktualisieren
            ' The fields are reset for the next entry: index 0 of cmbBaujahr is the current year,
            ' fuel goes back to petrol and focus returns to the name box.
            txtFzgName.Text = "" : txtKmStand.Text = "" : cmbBaujahr.SelectedIndex = 0 : rdbBenzin.Checked = True : txtFzgName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The edit dialog is shown modally, so the lines after it run only once it closes; they redraw
    ''' the list and make the first vehicle the default again.
    ''' </summary>
    Private Sub cmdFzgBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFzgBearbeiten.Click
        Dim OptFzgBearb As New frmOptFzgBearb
        OptFzgBearb.ShowDialog() 'FormOptFzgBearb als DialogFeld anzeigen

        Show_Fzg()
        TempOptionen.DefFzgID = TempFahrzeuge(0).ID
    End Sub

    Private Sub cmdFzgEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFzgEntfernen.Click
        Dim Frage As String, Index As Integer
        Dim Antwort As Integer
        Index = lstFzg.SelectedIndex

        ' Nothing happens without a selected vehicle. The question uses the committed
        ' Optionen.Sprache, and German also covers any unknown value.
        If Index >= 0 Then
            Select Case Optionen.Sprache
                Case "Deutsch" : Frage = "Möchten Sie das Fahrzeug zusammen mit allen gespeicherten Daten wirklich aus der Datenbank löschen?"
                Case "English" : Frage = "Do you really want to delete the selected vehicle including all its data from the databank?"
                Case Else : Frage = "Möchten Sie das Fahrzeug zusammen mit allen gespeicherten Daten wirklich aus der Datenbank löschen?"
            End Select

            Antwort = MsgBox(Frage, MsgBoxStyle.YesNo, MsgTitle)
            If Antwort = MsgBoxResult.No Then Exit Sub

            'Fahrzeug-ID an Löschliste anhängen
            If IsNothing(TempLoeschenFzgID) = False Then
                ReDim Preserve TempLoeschenFzgID(UBound(TempLoeschenFzgID) + 1)
            Else
                ReDim TempLoeschenFzgID(0)
            End If
            ' The ID is recorded before the vehicle leaves the array. It joins the removal list
            ' that OK hands on in LoeschenFzgID, and it keeps cmdFzgHinzufuegen_Click from reusing
            ' the ID.
            TempLoeschenFzgID(UBound(TempLoeschenFzgID)) = TempFahrzeuge(Index).ID

            'Fahrzeug löschen
            If Index = UBound(TempFahrzeuge) And Index > 0 Then 'Letztes Fahrzeug aus Liste löschen
                ' Removing the last of several entries only needs the array shrunk by one. The
                ' selection then moves to the new last row, which raises
                ' lstFzg_SelectedIndexChanged again to show that row's details.
                ReDim Preserve TempFahrzeuge(UBound(TempFahrzeuge) - 1)

                Show_Fzg()
                lstFzg.SelectedIndex = Index - 1

                'TempOptionen.DefFzgID anpassen
                TempOptionen.DefFzgID = TempFahrzeuge(0).ID

            ElseIf Index = UBound(TempFahrzeuge) And Index = 0 Then 'Letztes Fahrzeug ist zugleich einziges Fahrzeug in Liste
                ' The only vehicle is gone, so the array returns to Nothing, the state
                ' cmdFzgHinzufuegen_Click tests for; DefFzgID -1 below marks that no default
                ' vehicle exists.
                TempFahrzeuge = Nothing
                lblFzgDaten.Text = "" : cmdFzgBearbeiten.Enabled = False
                Show_Fzg()

                'TempOptionen.DefFzgID anpassen
                TempOptionen.DefFzgID = -1
            Else
                Dim i As Integer
                ' Every later entry moves up one slot, field by field. Example: with four vehicles
                ' and Index 1, entries 2 and 3 move to 1 and 2, the array shrinks to three, and
                ' row 1 stays selected, now showing the vehicle that was third.
                For i = Index To UBound(TempFahrzeuge) - 1
                    TempFahrzeuge(i).Name = TempFahrzeuge(i + 1).Name
                    TempFahrzeuge(i).Kraftstoff = TempFahrzeuge(i + 1).Kraftstoff
                    TempFahrzeuge(i).KmStand = TempFahrzeuge(i + 1).KmStand
                    TempFahrzeuge(i).Baujahr = TempFahrzeuge(i + 1).Baujahr
                    TempFahrzeuge(i).ID = TempFahrzeuge(i + 1).ID
                Next i
                ReDim Preserve TempFahrzeuge(UBound(TempFahrzeuge) - 1)
                Show_Fzg()
                ' In each branch that leaves vehicles, the default falls back to the first
                ' remaining entry, whatever was default before.
                lstFzg.SelectedIndex = Index

                'TempOptionen.DefFzgID anpassen
                TempOptionen.DefFzgID = TempFahrzeuge(0).ID
            End If
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Each change to the mileage is checked by Kontr_TextBox_Integer, which receives the text and
    ''' the caret position; afterwards the caret is set from start.
    ''' </summary>
    Private Sub txtKmStand_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKmStand.TextChanged
        Dim start As Integer = txtKmStand.SelectionStart 'Position zwischenspeichern

        Kontr_TextBox_Integer(txtKmStand.Text, start)

        txtKmStand.SelectionStart = start 'Position wiederherstellen
    End Sub

    ''' <summary>
    ''' The year entry is checked the same way by Kontr_TextBox_Jahr, with the caret handled as for
    ''' the mileage box.
    ''' </summary>
    Private Sub cmbBaujahr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBaujahr.TextChanged
        Dim start As Integer = cmbBaujahr.SelectionStart 'Position zwischenspeichern

        Kontr_TextBox_Jahr(cmbBaujahr.Text, start)

        cmbBaujahr.SelectionStart = start 'Position wiederherstellen
    End Sub

    ''' <summary>
    ''' Shows the selected vehicle's details from TempFahrzeuge, using the list index as the array
    ''' index. For a language other than Deutsch or English the label keeps its previous text.
    ''' </summary>
    Private Sub lstFzg_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFzg.SelectedIndexChanged
        Dim Ind As Integer = lstFzg.SelectedIndex
        Dim Sprache As String

        If Ind >= 0 Then
            cmdFzgBearbeiten.Enabled = True

            Sprache = Optionen.Sprache
            If Sprache = "Deutsch" Then
                lblFzgDaten.Text = "Name: " & TempFahrzeuge(Ind).Name & "; Kraftstofftyp: " & _
                TempFahrzeuge(Ind).Kraftstoff & "; aktueller km Stand: " & TempFahrzeuge(Ind).KmStand & _
                "; Baujahr: " & TempFahrzeuge(Ind).Baujahr
            ElseIf Sprache = "English" Then
                lblFzgDaten.Text = "Name: " & TempFahrzeuge(Ind).Name & "; Fueltyp: " & _
                TempFahrzeuge(Ind).Kraftstoff & "; Current mileage: " & TempFahrzeuge(Ind).KmStand & _
                "; Year of construction: " & TempFahrzeuge(Ind).Baujahr
            End If
        Else
            ' SelectedIndex is -1 after the list is cleared or the selection is lost, and then the
            ' details and the Edit button are cleared.
            lblFzgDaten.Text = "" : cmdFzgBearbeiten.Enabled = False
        End If
    End Sub

    'Keypress:
    '---------
    Private Sub txtFzgName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFzgName.KeyPress
        ' Enter moves on to the mileage box and from there to the year box, so a vehicle can be
        ' entered by keyboard alone.
        If e.KeyChar = Chr(13) Then
            txtKmStand.Focus()
        End If
    End Sub

    Private Sub txtKmStand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKmStand.KeyPress
        If e.KeyChar = Chr(13) Then
            cmbBaujahr.Focus()
        End If
    End Sub

    Private Sub cmbBaujahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbBaujahr.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter in the year box acts like the Add button.
            cmdFzgHinzufuegen_Click(sender, e)
        End If
    End Sub


    Private Sub lnkKurse_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKurse.LinkClicked
        ' Opens a web search for current exchange rates through the shell; the rate itself must
        ' still be typed in by hand.
        System.Diagnostics.Process.Start("http://www.google.de/search?hl=de&q=aktuelle+Umrechnungskurse&meta=")
    End Sub

    Private Sub cmbStdWaehr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStdWaehr.SelectedIndexChanged
        ' Stores the chosen standard currency with a copy of its rate and date from
        ' TempWaehrungen. If the text matches no currency, only the name changes and the rate and
        ' date stay as they were.
        TempOptionen.StdWaehrung.Name = cmbStdWaehr.Text
        Dim i As Integer
        For i = 0 To UBound(TempWaehrungen)
            If TempOptionen.StdWaehrung.Name = TempWaehrungen(i).Name Then
                TempOptionen.StdWaehrung.Faktor = TempWaehrungen(i).Faktor
                TempOptionen.StdWaehrung.Datum = TempWaehrungen(i).Datum
            End If
        Next i
    End Sub

    'Waehrung
    Private Sub txtWaehrName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWaehrName.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter moves from the currency name to the factor box.
            txtWaehrFaktor.Focus()
        End If
    End Sub

    Private Sub txtWaehrFaktor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWaehrFaktor.TextChanged
        Dim start As Integer = txtWaehrFaktor.SelectionStart 'Position zwischenspeichern

        ' The factor entry is checked by Kontr_TextBox_Zahl, with the caret handled as for the
        ' mileage box.
        Kontr_TextBox_Zahl(txtWaehrFaktor.Text, start)

        txtWaehrFaktor.SelectionStart = start 'Position wiederherstellen
    End Sub

    Private Sub txtWaehrFaktor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWaehrFaktor.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter in the factor box acts like the currency Add button.
            cmdWaehrHinzfuegen_Click(sender, e)
        End If
    End Sub

    Private Sub cmdWaehrHinzfuegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWaehrHinzfuegen.Click
        ' EUR is refused because it is the base against which every factor is given. When both
        ' boxes are empty the click is silently ignored; when only one is empty, a message is
        ' shown and that box gets the focus.
        If txtWaehrName.Text = "EUR" Then
            MsgBox("EUR ist die Grundwährung und kann nicht ersetzt werden!", MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
            txtWaehrName.Clear()
            txtWaehrFaktor.Clear()
            txtWaehrName.Focus()
        Else
            If txtWaehrName.Text = "" And txtWaehrFaktor.Text = "" Then Exit Sub

            If txtWaehrName.Text = "" Then
                MsgBox("Eingabe für die neue Währung ist unvollständig!", MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
                txtWaehrName.Focus()
            ElseIf txtWaehrFaktor.Text = "" Then
                MsgBox("Eingabe für die neue Währung ist unvollständig!", MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
                txtWaehrFaktor.Focus()
            Else
                Dim i As Integer, gefunden As Boolean = False

                For i = 0 To UBound(TempWaehrungen)
                    ' A name already in the list is updated in place with the new factor and
                    ' today's date rather than added twice.
                    If TempWaehrungen(i).Name = txtWaehrName.Text Then
                        'Wert wird überschrieben
                        TempWaehrungen(i).Faktor = txtWaehrFaktor.Text
                        TempWaehrungen(i).Datum = Today.Date
                        gefunden = True
                        Exit For
                    End If
                Next

                'neue Währung an Feld anhängen
                If gefunden = False Then
                    ' Otherwise the currency is appended at the end, dated today.
                    ReDim Preserve TempWaehrungen(UBound(TempWaehrungen) + 1)
                    TempWaehrungen(UBound(TempWaehrungen)).Name = txtWaehrName.Text
                    TempWaehrungen(UBound(TempWaehrungen)).Faktor = txtWaehrFaktor.Text
                    TempWaehrungen(UBound(TempWaehrungen)).Datum = Today.Date
                End If

                'Falls bisherige Standardwährung umgerechnet wird...
                If txtWaehrName.Text = TempOptionen.StdWaehrung.Name Then
                    ' TempOptionen.StdWaehrung holds its own copy of the rate and date, so
                    ' updating the standard currency's entry must be repeated here, or the
                    ' standard would keep the old rate.
                    TempOptionen.StdWaehrung.Faktor = txtWaehrFaktor.Text
                    TempOptionen.StdWaehrung.Datum = Today.Date
                End If

                ' Redraws both the list and the standard-currency combo from the updated array.
                Show_Waehr()

                txtWaehrName.Text = ""
                txtWaehrFaktor.Text = ""
            End If
        End If
    End Sub

    Private Sub cmdWaehrEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWaehrEntfernen.Click
        Dim i As Integer, Index As Integer, Fehlermeldung As String
        Index = lstWaehrungen.SelectedIndex

        ' Index 0 is never removed, and neither is the current standard currency, which gets a
        ' message instead.
        If Index > 0 Then
            If TempWaehrungen(Index).Name = TempOptionen.StdWaehrung.Name Then
                Select Case Optionen.Sprache
                    Case "Deutsch" : Fehlermeldung = "Die Standardwährung kann nicht gelöscht werden!"
                    Case "English" : Fehlermeldung = "Standard currency cannot be removed!"
                    Case Else : Fehlermeldung = "Die Standardwährung kann nicht gelöscht werden!"
                End Select
                MsgBox(Fehlermeldung, MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
            Else
                If Index = UBound(TempWaehrungen) Then
                    ' For the last entry the array is only shrunk, and the row above is selected.
                    ReDim Preserve TempWaehrungen(UBound(TempWaehrungen) - 1)
                    Show_Waehr()
                    lstWaehrungen.SelectedIndex = Index - 1
                Else
                    ' For an entry in the middle, later entries shift up one place and the array
                    ' shrinks, while the same row stays selected and now holds the following
                    ' currency.
                    For i = Index To UBound(TempWaehrungen) - 1
                        TempWaehrungen(i).Name = TempWaehrungen(i + 1).Name
                        TempWaehrungen(i).Faktor = TempWaehrungen(i + 1).Faktor
                        TempWaehrungen(i).Datum = TempWaehrungen(i + 1).Datum
                    Next i
                    ReDim Preserve TempWaehrungen(UBound(TempWaehrungen) - 1)
                    Show_Waehr()
                    lstWaehrungen.SelectedIndex = Index
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected currency's rate as "1 Name = factor EUR" with four decimals; for example,
    ''' factor 1.5 for name X gives "1 X = 1.5000 EUR". Row 0 and no selection leave the label
    ''' empty.
    ''' </summary>
    Private Sub lstWaehrungen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstWaehrungen.SelectedIndexChanged
        Dim Ind As Integer, Name As String, Faktor As Single

        lblWaehrFaktor.Text = ""
        Ind = lstWaehrungen.SelectedIndex

        If Ind > 0 Then
            Name = TempWaehrungen(Ind).Name : Faktor = TempWaehrungen(Ind).Faktor
            lblWaehrFaktor.Text = "1 " & Name & " = " & Format(Faktor, "0.0000") & " EUR"
        End If
    End Sub

    'Allgemein
    Private Sub cmbSprache_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSprache.SelectedIndexChanged
        ' Only the pending choice changes; the dialog's captions follow the committed
        ' Optionen.Sprache, which is set only when OK copies TempOptionen back.
        TempOptionen.Sprache = cmbSprache.SelectedItem
    End Sub

    Private Sub chkBemSpeichern_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBemSpeichern.CheckedChanged
        ' The checkboxes write straight into the pending options, which OK commits.
        TempOptionen.BemSpeichern = chkBemSpeichern.Checked
    End Sub

    Private Sub chkHinweise_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHinweise.CheckedChanged
        TempOptionen.HinwAnz = chkHinweise.Checked
    End Sub

    Private Sub cmdBemLoeschen_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBemLoeschen.Click
        ' This only flags the request; the history is not cleared here, and the flag is dropped if
        ' the dialog is cancelled.
        TempBemerkungenLoeschen = True
    End Sub


    'Hilfsfunktionen:
    '----------------
    Private Sub Swap_Optionen(ByVal Optionen_1 As StdEinst, ByRef Optionen_2 As StdEinst)
        ' Despite the name, the copy runs one way: every field is read from Optionen_1 and written
        ' into Optionen_2, which is ByRef so the caller's variable changes. The nested StdWaehrung
        ' is copied field by field too.
        Optionen_2.StdWaehrung.Name = Optionen_1.StdWaehrung.Name
        Optionen_2.StdWaehrung.Faktor = Optionen_1.StdWaehrung.Faktor
        Optionen_2.StdWaehrung.Datum = Optionen_1.StdWaehrung.Datum
        Optionen_2.DefFzgID = Optionen_1.DefFzgID
        Optionen_2.Sprache = Optionen_1.Sprache
        Optionen_2.BemSpeichern = Optionen_1.BemSpeichern
        Optionen_2.HinwAnz = Optionen_1.HinwAnz
        Optionen_2.VerbrauchKmStand = Optionen_1.VerbrauchKmStand
    End Sub

    Private Sub Swap_Waehrungen(ByVal Waehr_1() As Waehr, ByRef Waehr_2() As Waehr)
        Dim i As Integer

        ' Waehr_2 is rebuilt from scratch, growing one slot per element, so the target ends up as
        ' a new array of the same length with copied fields rather than the source array itself.
        Waehr_2 = Nothing
        For i = 0 To UBound(Waehr_1)
            ReDim Preserve Waehr_2(i)
            Waehr_2(i).Name = Waehr_1(i).Name
            Waehr_2(i).Faktor = Waehr_1(i).Faktor
            Waehr_2(i).Datum = Waehr_1(i).Datum
        Next
    End Sub

    Private Sub Swap_Fzg(ByVal Fzg_1() As Fzg, ByRef Fzg_2() As Fzg)
        Dim i As Integer

        ' A source of Nothing leaves the target Nothing as well, which is how the form marks that
        ' there are no vehicles.
        Fzg_2 = Nothing
        If IsNothing(Fzg_1) = False Then
            For i = 0 To UBound(Fzg_1)
                ReDim Preserve Fzg_2(i)
                Fzg_2(i).Name = Fzg_1(i).Name
                Fzg_2(i).KmStand = Fzg_1(i).KmStand
                Fzg_2(i).Kraftstoff = Fzg_1(i).Kraftstoff
                Fzg_2(i).Baujahr = Fzg_1(i).Baujahr
                Fzg_2(i).ID = Fzg_1(i).ID
            Next
        End If
    End Sub

    Private Sub Swap_LoeschenFzgID(ByVal FzgID_1() As Integer, ByRef FzgID_2() As Integer)
        Dim i As Integer

        ' The removal list is copied the same way, with Nothing meaning no IDs are recorded.
        FzgID_2 = Nothing
        If IsNothing(FzgID_1) = False Then
            For i = 0 To UBound(FzgID_1)
                ReDim Preserve FzgID_2(i)
                FzgID_2(i) = FzgID_1(i)
            Next
        End If
    End Sub

    Private Sub Show_Waehr()
        Dim i As Integer
        ' Both controls are filled from TempWaehrungen in array order, so list indices match array
        ' indices.
        lstWaehrungen.Items.Clear()
        cmbStdWaehr.Items.Clear()

        'Auswahlliste aufbauen und anzeigen für Standardwährung
        For i = 0 To UBound(TempWaehrungen)
            cmbStdWaehr.Items.Add(TempWaehrungen(i).Name)
        Next
        ' Setting Text rather than an index shows the standard currency by its name.
        cmbStdWaehr.Text = TempOptionen.StdWaehrung.Name

        For i = 0 To UBound(TempWaehrungen)
            ' EUR is listed without a date, and every other currency shows the date its rate was
            ' last set.
            If TempWaehrungen(i).Name = "EUR" Then
                lstWaehrungen.Items.Add(TempWaehrungen(i).Name)
            Else : lstWaehrungen.Items.Add(TempWaehrungen(i).Name & "                 " & _
                                      "(" & TempWaehrungen(i).Datum & ")")
            End If
        Next i
    End Sub

    Private Sub Show_Fzg()
        Dim i As Integer

        'Anzeige von 0 bis 15 Jahre vor AKTUELLEM Jahr
        cmbBaujahr.Items.Clear()
        ' Step -1 lists the years from the current year Y down to Y-15, sixteen entries with the
        ' newest first, so index 0 is the current year.
        For i = Today.Year To Today.Year - 15 Step -1
            cmbBaujahr.Items.Add(i)
        Next
        cmbBaujahr.SelectedItem = cmbBaujahr.Items(0) 'aktuelles JAHR als Standardwert anzeigen
        lstFzg.Items.Clear()
        ' When there are no vehicles (Nothing), the list stays empty.
        If IsNothing(TempFahrzeuge) = False Then
            For i = 0 To UBound(TempFahrzeuge)
                lstFzg.Items.Add(TempFahrzeuge(i).Name)
            Next i
        End If
        ' Clearing the list drops the selection, so the details and the Edit button are reset;
        ' callers that want a selection set SelectedIndex afterwards.
        lblFzgDaten.Text = "" : cmdFzgBearbeiten.Enabled = False
    End Sub

    Private Sub Sprache_Einstellen_Optionen()
        'Anzeige Sprache
        Dim Sprache As String
        ' Every caption is chosen from the committed Optionen.Sprache.
        Sprache = Optionen.Sprache
        If Sprache = "Deutsch" Then
            'Form
            Me.Text = "Optionen"
            cmdOK.Text = "OK"
            cmdAbbrechen.Text = "Abbrechen"
            tabOptionen.TabPages(0).Text = "Fahrzeuge"
            tabOptionen.TabPages(1).Text = "Währung"
            tabOptionen.TabPages(2).Text = "Allgemein"
            grpNeuesFzg.Text = "Neues Fahrzeug" : lblFzgName.Text = "Name" : lblKraftstoff.Text = "Kraftstoff"
            rdbBenzin.Text = "Benzin" : rdbDiesel.Text = "Diesel" : lblKmStand.Text = "km Stand" : lblBaujahr.Text = "Baujahr"
            cmdFzgHinzufuegen.Text = "Hinzufügen" : cmdFzgEntfernen.Text = "Entfernen" : cmdFzgBearbeiten.Text = "Bearbeiten"
            lblStandardWaehr.Text = "Standardwährung" : grpWaehr.Text = "Währung hinzufügen / entfernen" : lblWaehrName.Text = "Name (Kurzzeichen)"
            lblWaehrUmrFakt.Text = "Umrechnungsfaktor" : cmdWaehrHinzfuegen.Text = "Hinzufügen" : cmdWaehrEntfernen.Text = "Entfernen"
            lnkKurse.Text = "aktuelle Umrechnungskurse aus dem Internet (www.google.de)"
            lblSprache.Text = "Sprache" : grpBemerkungen.Text = "Bemerkungen" : chkBemSpeichern.Text = "Bemerkungen automatisch speichern und vorschlagen"
            cmdBemLoeschen.Text = "Historie löschen" : chkHinweise.Text = "Hinweise beim Start anzeigen"
        ElseIf Sprache = "English" Then
            'Form
            Me.Text = "Options"
            cmdOK.Text = "OK"
            cmdAbbrechen.Text = "Cancel"
            tabOptionen.TabPages(0).Text = "Vehicles"
            tabOptionen.TabPages(1).Text = "Currencies"
            tabOptionen.TabPages(2).Text = "General"
            grpNeuesFzg.Text = "New Vehicle" : lblFzgName.Text = "Name" : lblKraftstoff.Text = "Fuel"
            rdbBenzin.Text = "Gasoline" : rdbDiesel.Text = "Diesel" : lblKmStand.Text = "Mileage" : lblBaujahr.Text = "Year of Constr."
            cmdFzgHinzufuegen.Text = "Add" : cmdFzgEntfernen.Text = "Remove" : cmdFzgBearbeiten.Text = "Edit"
            lblStandardWaehr.Text = "Standardcurrency" : grpWaehr.Text = "Add / remove currency" : lblWaehrName.Text = "Name (Abbreviation)"
            lblWaehrUmrFakt.Text = "Exchange rate" : cmdWaehrHinzfuegen.Text = "Add" : cmdWaehrEntfernen.Text = "Remove"
            lnkKurse.Text = "Current exchange rates via internet (www.google.de)"
            lblSprache.Text = "Language" : grpBemerkungen.Text = "Remarks" : chkBemSpeichern.Text = "Save and recommend remarks automatically "
            cmdBemLoeschen.Text = "Clear history" : chkHinweise.Text = "Show pointers before starting the program"
        Else
            ' An unknown language is replaced in the shared Optionen rather than in the temp copy,
            ' and the method calls itself once more, now taking the German branch.
            Optionen.Sprache = "Deutsch"
            Sprache_Einstellen_Optionen()
        End If
    End Sub
End Class
