Public Class frmOptionen

    Private Sub frmOptionen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormOptionen = Me


        'temporäre Kopien anfertigen 
        Swap_Optionen(Optionen, TempOptionen)
        Swap_Fzg(Fahrzeuge, TempFahrzeuge)
        Swap_Waehrungen(Waehrung, TempWaehrungen)
        Swap_LoeschenFzgID(LoeschenFzgID, TempLoeschenFzgID)


        'Sprache einstellen
        Sprache_Einstellen_Optionen()


        rdbBenzin.Checked = True
        cmdFzgBearbeiten.Enabled = False
        Show_Fzg()
        Show_Waehr()

        'ComboBox zur Auswahl der Sprache füllen
        cmbSprache.Items.Add("Deutsch")
        ' These strings must match the values compared in every Select Case on Sprache.
        ' SelectedItem below only finds an entry when the stored value equals one of them exactly.
        cmbSprache.Items.Add("English")


        'anzeigen der Voreinstellung der Sprache
        cmbSprache.SelectedItem = TempOptionen.Sprache

        'Häkchen bei Bemerkungen-Speicherung und Hinweisanzeige entsprechend der Voreinstellung setzen
        chkBemSpeichern.Checked = TempOptionen.BemSpeichern
        chkHinweise.Checked = TempOptionen.HinwAnz

        'ausgewählte Bemerkungen sollen nicht gelöscht werden 
        TempBemerkungenLoeschen = False
    End Sub

    '###############################################################
    '#        Buttons
    '###############################################################
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'temporäre Daten werden in originale übertragen
        Swap_Optionen(TempOptionen, Optionen)
        Swap_Waehrungen(TempWaehrungen, Waehrung)
        Swap_Fzg(TempFahrzeuge, Fahrzeuge)
        ' Removed vehicle IDs, the currency list and the options reach the main program only here.
        ' Cancel leaves them untouched.
        Swap_LoeschenFzgID(TempLoeschenFzgID, LoeschenFzgID)


        'Information über das Löschen der Bemerkungen an das Hauptprogramm weiterleiten 
        BemerkungenLoeschen = TempBemerkungenLoeschen

        'Formular schließen
        Me.Close()

    End Sub

    ''' <summary>
    ''' Nothing is copied back. The next Load overwrites the Temp copies from the committed data.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        'Formular schließen
        Me.Close()
    End Sub

    Private Sub cmdFzgHinzufuegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFzgHinzufuegen.Click

        'neues Fahrzeug hinzufügen, aber nur, wenn alle nötigen Parameter vorhanden sind 
        If Not (txtFzgName.Text = "") And Not (txtKmStand.Text = "") And Not (cmbBaujahr.Text = "") Then
            If IsNothing(TempFahrzeuge) Then

                ReDim TempFahrzeuge(0)
                TempFahrzeuge(0).Name = txtFzgName.Text
                'dem Fahrzeug wird der derzeit ausgewählte Bezeichner zugewiesen 
                If rdbBenzin.Checked = True Then
                    TempFahrzeuge(0).Kraftstoff = "Benzin"
                Else
                    TempFahrzeuge(0).Kraftstoff = "Diesel"
                End If

                TempFahrzeuge(0).KmStand = txtKmStand.Text
                TempFahrzeuge(0).Baujahr = cmbBaujahr.Text

                'es trifft noch eine Vorgabe beim Starten des Programms über das Standard-Fahrzeug ein 
                'deshalb hier schon die richtige Initialisierung vornehmen
                TempFahrzeuge(0).ID = 1
                ' A new vehicle never takes the ID of one removed in this dialog, whose files are deleted after OK.
                If Not IsNothing(TempLoeschenFzgID) Then TempFahrzeuge(0).ID = Linq.Enumerable.Max(TempLoeschenFzgID) + 1
                ' The first vehicle added to an empty list becomes the default vehicle.
                TempOptionen.DefFzgID = TempFahrzeuge(0).ID

            Else
                'übrige Fahrzeuge sind bereits vorhanden, die Array wird vergrößert

                ReDim Preserve TempFahrzeuge(UBound(TempFahrzeuge) + 1)
                TempFahrzeuge(UBound(TempFahrzeuge)).Name = txtFzgName.Text

                If rdbBenzin.Checked = True Then
                    TempFahrzeuge(UBound(TempFahrzeuge)).Kraftstoff = "Benzin"
                Else
                    TempFahrzeuge(UBound(TempFahrzeuge)).Kraftstoff = "Diesel"
                End If

                TempFahrzeuge(UBound(TempFahrzeuge)).KmStand = txtKmStand.Text
                TempFahrzeuge(UBound(TempFahrzeuge)).Baujahr = cmbBaujahr.Text
                ' The new ID is the last entry's ID plus one, so IDs rise along the array. Entries
                ' with IDs 1, 2 and 5 give the new vehicle 6.
                TempFahrzeuge(UBound(TempFahrzeuge)).ID = TempFahrzeuge(UBound(TempFahrzeuge) - 1).ID + 1
                If Not IsNothing(TempLoeschenFzgID) Then TempFahrzeuge(UBound(TempFahrzeuge)).ID = Math.Max(TempFahrzeuge(UBound(TempFahrzeuge)).ID, Linq.Enumerable.Max(TempLoeschenFzgID) + 1)
            End If

            'hinzugefügtes Fahrzeug anzeigen 
            Show_Fzg()

            'Formular neu einstellen 
            txtFzgName.Text = ""
            txtKmStand.Text = ""
            ' Index 0 is the current year, because Show_Fzg fills the years newest first.
            cmbBaujahr.SelectedIndex = 0
            rdbBenzin.Checked = True
            txtFzgName.Focus()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub cmdFzgBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFzgBearbeiten.Click
        'neues Formular öffnen 
        Dim TempFrmOpt As New frmOptFzgBearb
        ' The dialog is modal, so the list is redrawn only after it closes. The default vehicle is
        ' then reset to the first entry.
        TempFrmOpt.ShowDialog()


        'wenn Parameterin des Fahrzeugs geändert wurden
        'eigentliche Änderung erfolgt im neuen Formular 
        Show_Fzg()

        'Initialisierung der Voreinstellung im Menüpunkt "Allgemein"
        TempOptionen.DefFzgID = TempFahrzeuge(0).ID
    End Sub

    Private Sub cmdFzgEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFzgEntfernen.Click

        'ID des Fahrzeuges welches entfernt werden soll 
        Dim SelectedIndex As Integer = lstFzg.SelectedIndex
        'gibt an, ob irgendein Fahrzeug ausgewählt wurde 
        If Not SelectedIndex < 0 Then
            Dim i As Integer

            'Nachfrage zu Sicherheitszwecken
            Dim Frage As String
            ' Messages follow Optionen.Sprache, the committed language, not the choice still
            ' pending in TempOptionen.
            Select Case Optionen.Sprache
                Case "Deutsch"
                    Frage = "Möchten Sie das Fahrzeug zusammen mit allen gespeicherten Daten wirklich aus der Datenbank löschen?"
                Case "English"
                    Frage = "Do you really want to delete the selected vehicle including all its data from the databank?"
                Case Else
                    Frage = "Möchten Sie das Fahrzeug zusammen mit allen gespeicherten Daten wirklich aus der Datenbank löschen?"
            End Select
            ' Answering No leaves both TempFahrzeuge and TempLoeschenFzgID unchanged.
            If MsgBox(Frage, MsgBoxStyle.YesNo, "CarOrganizer 1.0") = MsgBoxResult.No Then Exit Sub 'keine Löschung

            'Array um die ID des zu löschenden Fahrzeugs erweitern 

            If Not IsNothing(TempLoeschenFzgID) Then
                ReDim Preserve TempLoeschenFzgID(UBound(TempLoeschenFzgID) + 1)
            Else
                ReDim TempLoeschenFzgID(0)
            End If

            ' The ID is read before the array shrinks. The IDs collected here reach LoeschenFzgID
            ' only when OK is pressed.
            TempLoeschenFzgID(UBound(TempLoeschenFzgID)) = TempFahrzeuge(SelectedIndex).ID

            ' There are three cases: the last of several, the only vehicle, or any other. After
            ' every removal except the last vehicle, the default vehicle becomes the first entry,
            ' whichever one it was before. Removing the only vehicle sets DefFzgID to -1 so that
            ' no default remains.
            If SelectedIndex = UBound(TempFahrzeuge) And SelectedIndex > 0 Then

                'letztes Fahrzeug der Liste aber nicht das erste 
                ReDim Preserve TempFahrzeuge(UBound(TempFahrzeuge) - 1)
                Show_Fzg()
                ' Show_Fzg cleared the label and disabled Edit. Selecting an index raises
                ' SelectedIndexChanged, which shows the data and enables Edit again.
                lstFzg.SelectedIndex = SelectedIndex - 1
                'wenn das erste Element das neue Standard-Fahrzeug wird 
                'Allerdings nur wenn Voreinstellung momentan aktiv ist 
                TempOptionen.DefFzgID = TempFahrzeuge(0).ID


            ElseIf SelectedIndex = UBound(TempFahrzeuge) And SelectedIndex = 0 Then
                'letztes Fahrzeug 

                'alle Fahrzeuge sind bereits entfernt 
                TempFahrzeuge = Nothing
                'leere Fahrzeugdaten anzeigen

                lblFzgDaten.Text = ""
                'Button Bearbeiten grau darstellen, da momentan kein Fahrzeug ausgewählt ist 
                cmdFzgBearbeiten.Enabled = False
                'leere Fahrzeugliste anzeigen 
                Show_Fzg()


                'Standard-Fahrzeug soll in der Verbindung zu Optionen wieder deaktiviert werden 
                TempOptionen.DefFzgID = -1

            Else
                'irgendein weiteres Fahrzeug außer das erste / einzige / letzte 
                'Verschiebung aller nachkommenden 

                For i = SelectedIndex To UBound(TempFahrzeuge) - 1

                    ' The removed vehicle is overwritten by shifting each later entry down one
                    ' slot, field by field. A field added to Fzg must also be copied here and in
                    ' Swap_Fzg, or entries will end up with mixed data.
                    TempFahrzeuge(i).Name = TempFahrzeuge(i + 1).Name
                    TempFahrzeuge(i).Kraftstoff = TempFahrzeuge(i + 1).Kraftstoff
                    TempFahrzeuge(i).KmStand = TempFahrzeuge(i + 1).KmStand
                    TempFahrzeuge(i).Baujahr = TempFahrzeuge(i + 1).Baujahr
                    TempFahrzeuge(i).ID = TempFahrzeuge(i + 1).ID

                Next

                ReDim Preserve TempFahrzeuge(UBound(TempFahrzeuge) - 1)
                Show_Fzg()

                ' The same index now holds the vehicle that followed the removed one.
                lstFzg.SelectedIndex = SelectedIndex

                'wenn das erste Element das neue Standard-Fahrzeug wird 
                'Allerdings nur wenn Voreinstellung momentan aktiv ist 
                TempOptionen.DefFzgID = TempFahrzeuge(0).ID
            End If

        End If
    End Sub

    '###############################################################
    '#        Textboxen 
    '###############################################################
    Private Sub txtKmStand_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKmStand.TextChanged
        'AusgabeText = Eingabetext
        'Cursor-Position 
        Dim CursorPosition As Integer = txtKmStand.SelectionStart
        'Eingabetext = AusgabeText
        Dim Ausgabetext As String = txtKmStand.Text

        'Kontrollfunktion 
        Kontr_TextBox_Integer(Ausgabetext, CursorPosition)

        'zurück übertragen 
        txtKmStand.Text = Ausgabetext
        ' Assigning Text moves the caret to the start, so the position saved before the check is
        ' put back.
        txtKmStand.SelectionStart = CursorPosition

    End Sub

    Private Sub cmbBaujahr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBaujahr.TextChanged
        'AusgabeText = Eingabetext
        'Cursor-Position 
        Dim CursorPosition As Integer = cmbBaujahr.SelectionStart
        'Eingabetext = AusgabeText
        Dim Ausgabetext As String = cmbBaujahr.Text

        'Kontrollfunktion 
        Kontr_TextBox_Jahr(Ausgabetext, CursorPosition)

        'zurück übertragen 
        cmbBaujahr.Text = Ausgabetext
        ' Assigning Text moves the caret, so the saved position is put back the same way as for
        ' the km box.
        cmbBaujahr.SelectionStart = CursorPosition


    End Sub

    '###############################################################
    '#        Listboxen 
    '###############################################################
    Private Sub lstFzg_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFzg.SelectedIndexChanged
        'bestimmt, ob überhaupt Fahrzeuge vorhanden sind, die ausgewählt werden können
        Dim SelectedIndex As Integer = lstFzg.SelectedIndex
        If SelectedIndex >= 0 Then
            'Button Bearbeiten aktivieren 
            cmdFzgBearbeiten.Enabled = True

            Select Case Optionen.Sprache
                Case "Deutsch"
                    lblFzgDaten.Text = "Name: " & TempFahrzeuge(SelectedIndex).Name & "; " _
                    & "Kraftstofftyp: " & TempFahrzeuge(SelectedIndex).Kraftstoff & "; " _
                    & "aktueller km Stand: " & TempFahrzeuge(SelectedIndex).KmStand & "; " _
                    & "Baujahr: " & TempFahrzeuge(SelectedIndex).Baujahr

                Case "English"
                    lblFzgDaten.Text = "Name: " & TempFahrzeuge(SelectedIndex).Name & "; " _
                    & "Fueltyp: " & TempFahrzeuge(SelectedIndex).Kraftstoff & "; " _
                    & "Current mileage: " & TempFahrzeuge(SelectedIndex).KmStand & "; " _
                    & "Year of construction: " & TempFahrzeuge(SelectedIndex).Baujahr
                ' After Load, Optionen.Sprache is "Deutsch" or "English", so the label text is
                ' always set by one of the cases above.
                Case Else

            End Select

        Else
            'keine Fahrzeuge ausgewählt
            lblFzgDaten.Text = ""
            'Button Bearbeiten Deaktivieren 
            cmdFzgBearbeiten.Enabled = False
        End If
    End Sub

    '###############################################################
    '#        Tastatureingaben 
    '###############################################################
    Private Sub txtFzgName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFzgName.KeyPress
        'Enter-Taste wurde gedrückt
        If e.KeyChar = Chr(13) Then
            'Fokus wird an nächste Textbox weitergegeben 
            txtKmStand.Focus()
        End If
    End Sub

    Private Sub txtKmStand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKmStand.KeyPress
        'Enter-Taste wurde gedrückt
        If e.KeyChar = Chr(13) Then
            'Fokus wird an nächste ComboBox weitergegeben 
            cmbBaujahr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from name to km to year, and here it calls the add handler directly.
    ''' </summary>
    Private Sub cmbBaujahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbBaujahr.KeyPress
        'Enter-Taste wurde gedrückt
        If e.KeyChar = Chr(13) Then
            'Klick auf Fahrzeugbtn. hinzufügen 
            cmdFzgHinzufuegen_Click(sender, e)
        End If
    End Sub

    '###############################################################
    '#        Linklablel 
    '###############################################################
    Private Sub lnkKurse_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKurse.LinkClicked
        Process.Start("http://www.google.de/search?hl=de&q=aktuelle+Umrechnungskurse&meta=")
    End Sub


    '###############################################################
    '#        ComboBoxen
    '###############################################################
    Private Sub cmbStdWaehr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStdWaehr.SelectedIndexChanged

        'ausgewählte Währung als Standardwährung einsetzen
        TempOptionen.StdWaehrung.Name = cmbStdWaehr.Text

        'Einsetzen des jetzigen Faktors und des jetzigen Datums für die Standardwährung
        Dim i As Integer
        ' Every entry with the chosen name supplies its rate and date. If no entry matches, only
        ' the name changes and Faktor and Datum keep their old values.
        For i = 0 To UBound(TempWaehrungen)
            If TempOptionen.StdWaehrung.Name = TempWaehrungen(i).Name Then
                TempOptionen.StdWaehrung.Faktor = TempWaehrungen(i).Faktor
                TempOptionen.StdWaehrung.Datum = TempWaehrungen(i).Datum
            End If
        Next


    End Sub

    Private Sub txtWaehrName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWaehrName.KeyPress
        'Enter-Taste wurde gedrückt
        If e.KeyChar = Chr(13) Then
            'Fokus wird an nächste Textbox weitergegeben 
            txtWaehrFaktor.Focus()
        End If
    End Sub

    Private Sub txtWaehrFaktor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWaehrFaktor.TextChanged
        'AusgabeText = Eingabetext
        'Cursor-Position 
        Dim CursorPosition As Integer = txtWaehrFaktor.SelectionStart
        'Eingabetext = AusgabeText
        Dim Ausgabetext As String = txtWaehrFaktor.Text

        'Kontrollfunktion 
        Kontr_TextBox_Zahl(Ausgabetext, CursorPosition)

        'zurück übertragen 
        txtWaehrFaktor.Text = Ausgabetext
        txtWaehrFaktor.SelectionStart = CursorPosition

    End Sub

    Private Sub txtWaehrFaktor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWaehrFaktor.KeyPress
        ' Enter in the rate field adds the currency just as the button does.
        If e.KeyChar = Chr(13) Then
            'Klick auf OK - Button
            cmdWaehrHinzfuegen_Click(sender, e)
        End If
    End Sub

    Private Sub cmdWaehrHinzfuegen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWaehrHinzfuegen.Click

        'Kontrollfunktionen zur Vermeidung von Fehlern 
        'diese Währung sollte nicht verändert werden 
        If txtWaehrName.Text = "EUR" Then
            'fehlerhafte Eingabe 

            MsgBox("EUR ist die Grundwährung und kann nicht ersetzt werden!", MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
            txtWaehrName.Clear()
            txtWaehrFaktor.Clear()

            txtWaehrName.Focus()

            Exit Sub
        End If


        'KONTROLLE DER EINGABE 
        'beide Eingabefelder dürfen nicht leer sein 
        If txtWaehrName.Text = "" And txtWaehrFaktor.Text = "" Then
            ' Both fields empty is ignored silently. Only a half-filled entry gets a message.
            Exit Sub
        End If


        If txtWaehrName.Text = "" Then
            'fehlerhafte Eingabe 
            MsgBox("Eingabe für die neue Währung ist unvollständig!", MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
            txtWaehrName.Focus()

            Exit Sub
        End If

        If txtWaehrFaktor.Text = "" Then
            'fehlerhafte Eingabe 
            MsgBox("Eingabe für die neue Währung ist unvollständig!", MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
            txtWaehrFaktor.Focus()

            Exit Sub
        End If


        Dim i As Integer

        'Bestimmung, ob in TempWaehrungen bereits eine Währung mit dem eingegebenen Namen vorhanden ist 
        'CheckWAehrung wird als Marker verwendet, da die Zählervariable "i" später den Suchlauf ersetzt 
        Dim CheckWaehr As Boolean = False

        ' An existing name has its rate and date updated in place instead of being added a second
        ' time. Names are compared exactly.
        For i = 0 To UBound(TempWaehrungen)
            If TempWaehrungen(i).Name = txtWaehrName.Text Then
                'Währung bereits vorhanden 
                TempWaehrungen(i).Faktor = txtWaehrFaktor.Text
                ' The date records when the rate was entered, and the list shows it next to the
                ' name.
                TempWaehrungen(i).Datum = Today.Date
                CheckWaehr = True
                Exit For
            End If
        Next

        If Not CheckWaehr Then
            'neue Währung hinzufügen 


            'Array vergrößern 
            ReDim Preserve TempWaehrungen(UBound(TempWaehrungen) + 1)

            TempWaehrungen(UBound(TempWaehrungen)).Name = txtWaehrName.Text
            TempWaehrungen(UBound(TempWaehrungen)).Faktor = txtWaehrFaktor.Text
            TempWaehrungen(UBound(TempWaehrungen)).Datum = Today.Date
        End If

        'anpassen der Standardwährung - falls sie angepasst wurde
        If txtWaehrName.Text = TempOptionen.StdWaehrung.Name Then
            ' This keeps the copy held in TempOptionen.StdWaehrung in step with the list when the
            ' default currency's rate is edited.
            TempOptionen.StdWaehrung.Faktor = txtWaehrFaktor.Text
            TempOptionen.StdWaehrung.Datum = Today.Date
        End If

        'Änderung in Listbox anzeigen 
        Show_Waehr()

        'Formular anpassen 
        txtWaehrName.Text = ""
        txtWaehrFaktor.Text = ""
    End Sub

    Private Sub cmdWaehrEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWaehrEntfernen.Click

        'Die ausgewählte Währung soll entfernt werden 
        Dim SelectedIndex As Integer = lstWaehrungen.SelectedIndex
        ' Index 0 is never removed here, and lstWaehrungen_SelectedIndexChanged shows no rate for
        ' it. Only entries from index 1 onward are handled.
        If SelectedIndex > 0 Then
            Dim i As Integer

            'sollte die Standardwährung ausgewählt werden, darf sie nicht gelöscht werden 
            If TempWaehrungen(SelectedIndex).Name = TempOptionen.StdWaehrung.Name Then
                Dim SprachFehler As String

                Select Case Optionen.Sprache
                    Case "Deutsch"
                        SprachFehler = "Die Standardwährung kann nicht gelöscht werden!"
                    Case "English"
                        SprachFehler = "Standard currency cannot be removed!"
                    Case Else
                        SprachFehler = "Die Standardwährung kann nicht gelöscht werden!"
                End Select

                MsgBox(SprachFehler, MsgBoxStyle.OkOnly, "CarOrganizer 1.0")
                'es soll die Standardwährung gelöscht werden, dies ist jedoch nicht erlaubt
                Exit Sub
            End If

            ' Because index 0 is excluded above, SelectedIndex - 1 is at least 0 here.
            If SelectedIndex = UBound(TempWaehrungen) Then
                'letzte Währung der Liste
                ReDim Preserve TempWaehrungen(UBound(TempWaehrungen) - 1)
                Show_Waehr()
                lstWaehrungen.SelectedIndex = SelectedIndex - 1
            Else
                'irgendeine weitere Währung außer der letzten 
                'Verschiebung aller nachkommenden 

                For i = SelectedIndex To UBound(TempWaehrungen) - 1
                    TempWaehrungen(i).Name = TempWaehrungen(i + 1).Name
                    TempWaehrungen(i).Faktor = TempWaehrungen(i + 1).Faktor
                    TempWaehrungen(i).Datum = TempWaehrungen(i + 1).Datum
                Next

                ReDim Preserve TempWaehrungen(UBound(TempWaehrungen) - 1)
                Show_Waehr()
                ' The same index now shows the entry that followed the removed one.
                lstWaehrungen.SelectedIndex = SelectedIndex
            End If

        End If

    End Sub

    Private Sub lstWaehrungen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstWaehrungen.SelectedIndexChanged
        'Kontrolle, ob überhaupt was ausgewählt wurde 
        lblWaehrFaktor.Text = ""

        Dim SelectedIndex As Integer = lstWaehrungen.SelectedIndex
        If SelectedIndex > 0 Then
            Dim Faktor As Single
            Dim Name As String

            'Werte zwischenspeichern - vorher nicht möglich !!!
            Name = TempWaehrungen(SelectedIndex).Name
            ' Faktor is read into a Single, so only about seven significant digits reach the
            ' display. It means euros per one unit of the currency: a Faktor of 0.91234 for "USD"
            ' shows as "1 USD = 0.9123 EUR", using the decimal separator of the current culture.
            Faktor = TempWaehrungen(SelectedIndex).Faktor

            'Wert anzeigen 
            lblWaehrFaktor.Text = "1 " & Name & " = " & Format(Faktor, "0.0000") & " EUR"
        End If


    End Sub

    Private Sub cmbSprache_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSprache.SelectedIndexChanged
        'momentan angezeigter Menüpunkt = ausgewählter Menüpunkt 
        TempOptionen.Sprache = cmbSprache.SelectedItem

        'Sprache wird nicht sofort angepasst, da hierfür das Programm intern neugestartet werden muss 
        'GUI-Sprache kann erst beim nächten Programmstart berücksichtigt werden 
    End Sub

    ''' <summary>
    ''' Mirrored into TempOptionen immediately, but committed only on OK.
    ''' </summary>
    Private Sub chkBemSpeichern_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBemSpeichern.CheckedChanged
        TempOptionen.BemSpeichern = chkBemSpeichern.Checked
    End Sub

    Private Sub chkHinweise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHinweise.CheckedChanged
        TempOptionen.HinwAnz = chkHinweise.Checked
    End Sub

    ''' <summary>
    ''' Nothing is deleted here. OK passes the flag on as BemerkungenLoeschen, and Load resets it to
    ''' False.
    ''' </summary>
    Private Sub cmdBemLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBemLoeschen.Click
        'Bemerkungen sollen als erweitertes Array des Fahrzeugs komplett gelöscht werden 
        TempBemerkungenLoeschen = True
    End Sub

    '###############################################################
    '#        Zusätzliche Funktionen 
    '###############################################################

    Private Sub Swap_Optionen(ByVal Optionen_1 As StdEinst, ByRef Optionen_2 As StdEinst)
        'Mittels dieser Funktion wird die Existenz einer temporären Kopie der wichtigsten 
        'Optionen-Parameter sichergestellt 
        'der erste Parameter wird in den zweiten oder umgekehrt übertragen 

        Optionen_2.StdWaehrung.Name = Optionen_1.StdWaehrung.Name
        ' Each StdEinst field is copied one by one. A new field must be added here, or it is not
        ' carried over between Optionen and TempOptionen.
        Optionen_2.StdWaehrung.Faktor = Optionen_1.StdWaehrung.Faktor
        Optionen_2.StdWaehrung.Datum = Optionen_1.StdWaehrung.Datum
        Optionen_2.DefFzgID = Optionen_1.DefFzgID
        Optionen_2.Sprache = Optionen_1.Sprache
        Optionen_2.BemSpeichern = Optionen_1.BemSpeichern
        Optionen_2.HinwAnz = Optionen_1.HinwAnz


    End Sub

    ''' <summary>
    ''' Unlike Swap_Fzg, there is no Nothing check here. UBound needs Waehr_1 to hold at least one
    ''' entry, so Waehrung must not be empty when the form loads.
    ''' </summary>
    Private Sub Swap_Waehrungen(ByVal Waehr_1() As Waehr, ByRef Waehr_2() As Waehr)
        'gleiches Verhalten, wie oben 
        Waehr_2 = Nothing
        Dim i As Integer
        For i = 0 To UBound(Waehr_1)
            ReDim Preserve Waehr_2(i)
            Waehr_2(i).Name = Waehr_1(i).Name
            Waehr_2(i).Faktor = Waehr_1(i).Faktor
            Waehr_2(i).Datum = Waehr_1(i).Datum
        Next
    End Sub

    Private Sub Swap_Fzg(ByVal Fzg_1() As Fzg, ByRef Fzg_2() As Fzg)
        'gleiches Verhalten, wie oben 
        Fzg_2 = Nothing
        If Not IsNothing(Fzg_1) Then
            Dim i As Integer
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
        'gleiches Verhalten, wie oben 
        FzgID_2 = Nothing
        If Not IsNothing(FzgID_1) Then
            Dim i As Integer
            For i = 0 To UBound(FzgID_1)
                ReDim Preserve FzgID_2(i)
                FzgID_2(i) = FzgID_1(i)
            Next
        End If
    End Sub

    '##############################################################
    '##############################################################

    Private Sub Show_Waehr()
        'Währungen anzeigen 
        Dim c As Integer

        lstWaehrungen.Items.Clear()
        cmbStdWaehr.Items.Clear()

        'Auswahl-ComboBox der Währungen anpassen 
        For c = 0 To UBound(TempWaehrungen)
            cmbStdWaehr.Items.Add(TempWaehrungen(c).Name)
        Next

        cmbStdWaehr.Text = TempOptionen.StdWaehrung.Name

        For c = 0 To UBound(TempWaehrungen)
            ' The EUR entry is listed without a date, and every other entry gets its rate date
            ' appended. List positions still equal TempWaehrungen indexes, which the remove
            ' handler relies on.
            If TempWaehrungen(c).Name = "EUR" Then lstWaehrungen.Items.Add(TempWaehrungen(c).Name) Else lstWaehrungen.Items.Add(TempWaehrungen(c).Name & "                 (" & TempWaehrungen(c).Datum & ")")
        Next
    End Sub

    Private Sub Show_Fzg()
        'Aufgabe : Zeigt zu beginn alle Fahrzeuge in der Listbox an 
        'Aufgabe : Wird zum Updaten der Listbox bezüglich Fahrzeuge verwendet 
        'Aufgabe : veranlasst die Anpassung der km-Stand-, Baujahr und Kraftstoff-Anzeige. 

        Dim c As Integer

        'CmBaujahr updaten
        cmbBaujahr.Items.Clear()
        ' Fills in the current year and the 15 years before it, newest first: 16 entries, from Y
        ' down to Y-15.
        For c = (Today.Year) To ((Today.Year) - 15) Step -1
            cmbBaujahr.Items.Add(c)
        Next
        'Aktuelles Baujahr voreinstellen
        cmbBaujahr.SelectedItem = cmbBaujahr.Items(0)

        ' List positions equal TempFahrzeuge indexes. The remove and display handlers use
        ' lstFzg.SelectedIndex directly as an array index.
        lstFzg.Items.Clear()
        'prüfen, ob eine Fahrzeugliste überhaupt vorhanden ist 
        If Not IsNothing(TempFahrzeuge) Then
            'die vorhandene Fahrzeugliste anzeigen 
            For c = 0 To UBound(TempFahrzeuge)
                lstFzg.Items.Add(TempFahrzeuge(c).Name)
            Next
        End If

        'Spezifische Datenzeile löschen
        lblFzgDaten.Text = ""
        'Button Bearbeiten deaktivieren 
        cmdFzgBearbeiten.Enabled = False
    End Sub

    Private Sub Sprache_Einstellen_Optionen()
        'Dient dazu, bei Initialisierung des Programms nur die GUI 
        'in der gewählten Sprache anzuzeigen. 
        Select Case Optionen.Sprache
            ' TabPages 0, 1 and 2 follow the order the designer adds the pages: vehicles,
            ' currency, general.
            Case "Deutsch"
                'Formular
                Me.Text = "Optionen"
                'Commandbuttons
                cmdOK.Text = "OK"
                cmdAbbrechen.Text = "Abbrechen"

                'Tab Fahrzeuge
                tabOptionen.TabPages(0).Text = "Fahrzeuge"
                'Einstellfeld neues Fahrzeug
                grpNeuesFzg.Text = "Neues Fahrzeug"
                lblFzgName.Text = "Name"
                lblKraftstoff.Text = "Kraftstoff"
                rdbBenzin.Text = "Benzin"
                rdbDiesel.Text = "Diesel"
                lblKmStand.Text = "km Stand"
                lblBaujahr.Text = "Baujahr"
                cmdFzgHinzufuegen.Text = "Hinzufügen"
                'Buttons
                cmdFzgEntfernen.Text = "Entfernen"
                cmdFzgBearbeiten.Text = "Bearbeiten"

                '--------------------------------------------------------------------------------

                'TAB Währung
                tabOptionen.TabPages(1).Text = "Währung"
                'Label Standardwährung 
                lblStandardWaehr.Text = "Standardwährung"

                'Einstellfeld hinzufügen / entfernen einer weiteren Währung
                grpWaehr.Text = "Währung hinzufügen / entfernen"
                lblWaehrName.Text = "Name (Kurzzeichen)"
                lblWaehrUmrFakt.Text = "Umrechnungsfaktor"

                'Buttons
                cmdWaehrHinzfuegen.Text = "Hinzufügen"
                cmdWaehrEntfernen.Text = "Entfernen"
                lnkKurse.Text = "aktuelle Umrechnungskurse aus dem Internet (www.google.de)"

                '--------------------------------------------------------------------------------

                'TAB Allgemein
                tabOptionen.TabPages(2).Text = "Allgemein"
                'Auswahl der Sprache 
                lblSprache.Text = "Sprache"
                'Bemerkungen 
                grpBemerkungen.Text = "Bemerkungen"
                chkBemSpeichern.Text = "Bemerkungen automatisch speichern und vorschlagen"
                cmdBemLoeschen.Text = "Historie löschen"
                chkHinweise.Text = "Hinweise beim Start anzeigen"


            Case "English"
                'Formular
                Me.Text = "Options"
                'Commandbuttons
                cmdOK.Text = "OK"
                cmdAbbrechen.Text = "Cancel"

                'Tab Fahrzeuge
                tabOptionen.TabPages(0).Text = "Vehicles"
                'Einstellfeld neues Fahrzeug
                grpNeuesFzg.Text = "New Vehicle"
                lblFzgName.Text = "Name"
                lblKraftstoff.Text = "Fuel"
                rdbBenzin.Text = "Gasoline"
                rdbDiesel.Text = "Diesel"
                lblKmStand.Text = "Mileage"
                lblBaujahr.Text = "Year of Constr."
                cmdFzgHinzufuegen.Text = "Add"
                'Buttons
                cmdFzgEntfernen.Text = "Remove"
                cmdFzgBearbeiten.Text = "Edit"

                '--------------------------------------------------------------------------------

                'TAB Währung
                tabOptionen.TabPages(1).Text = "Currencies"
                'Label Standardwährung 
                lblStandardWaehr.Text = "Standardcurrency"

                'Einstellfeld hinzufügen / entfernen einer weiteren Währung
                grpWaehr.Text = "Add / remove currency"
                lblWaehrName.Text = "Name (Abbreviation)"
                lblWaehrUmrFakt.Text = "Exchange rate"

                'Buttons
                cmdWaehrHinzfuegen.Text = "Add"
                cmdWaehrEntfernen.Text = "Remove"
                lnkKurse.Text = "Current exchange rates via internet (www.google.de)"

                '--------------------------------------------------------------------------------

                'TAB Allgemein
                tabOptionen.TabPages(2).Text = "General"
                'Auswahl der Sprache 
                lblSprache.Text = "Language"
                'Bemerkungen 
                grpBemerkungen.Text = "Remarks"
                chkBemSpeichern.Text = "Save and recommend remarks automatically "
                cmdBemLoeschen.Text = "Clear history"
                chkHinweise.Text = "Show pointers before starting the program"
            ' Only Optionen is corrected here. TempOptionen was copied earlier in Load and keeps
            ' whatever value it had.
            Case Else
                'Sprache auf Standard-Sprache einstellen 
                Optionen.Sprache = "Deutsch"
                ' The recursion ends after one level because Sprache is now "Deutsch".
                Sprache_Einstellen_Optionen()
        End Select
    End Sub

End Class
