''' <summary>
''' Main window of a vehicle cost tracker. At startup it loads every stored data set into shared
''' module state, and it writes them all back when the window closes. In between, the user adds and
''' removes cost rows for the selected vehicle and working date. Any handler that changes that
''' context (options dialog, new vehicle, vehicle switch, a new month or year) follows the same
''' order: write the vehicle's data, zero the twelve monthly sums in JahresUebersicht, change the
''' context, read the data again, then refresh the grid and the overviews. The grid shows
''' TabelleKostenAnzeige, a display table that Update_TabelleAnzeige rebuilds from TabelleKosten.
''' Because of that, selected grid rows are matched back to TabelleKosten by cost type, date, amount
''' and currency.
''' </summary>
Public Class frmHaupt

    ''' <summary>
    ''' Only builds the designer controls; all data loading waits for the Load event.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Ruft die vom Windows Form-Designer benötigte Methode auf.
        InitializeComponent()

    End Sub

#Region " Einstiegspunkt "

    ''' <summary>
    ''' STAThread puts the UI thread in a single-threaded COM apartment, which Windows Forms dialogs
    ''' need. Application.Run pumps messages until this form closes, and by then frmHaupt_Closed has
    ''' saved everything.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmHaupt())
    End Sub

#End Region

#Region " Beim Laden der Hauptfensters "

    ''' <summary>
    ''' The order of these calls matters. FormHaupt is set first so that module code can reach this
    ''' form. Read_Optionen comes before everything that reads Optionen (language, default vehicle
    ''' ID, standard currency). Establish_Kostenarten must precede Sprache_Einstellen_Haupt, which
    ''' fills the cost-type combo from Kostenarten_De or Kostenarten_Eng. mnuKaufen_Click calls this
    ''' handler again, so it must also work when data is already loaded.
    ''' </summary>
    Private Sub frmHaupt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer

        'Instanziieren des Hauptfensters:

        FormHaupt = Me

        ' Sets the working date to today; dtpDatum_ValueChanged replaces it later.
        Datum = Today.Date

        'Laden der Grunddateien:

        Read_Optionen()

        Read_Waehrungen()

        Read_GrafikOptionen()

        Establish_Kostenarten()

        Read_Fahrtenbuch()

        Read_FzgListe()

        Read_Kosten()

        Read_JahresUebersGesamt()

        Read_JahresVerbrauch()

        ' Update_TabelleAnzeige copies TabelleKosten into the grid, so it has to follow
        ' Read_Kosten.
        Update_TabelleAnzeige()

        Uebersichten_Aktualisieren()

        ' Clearing and refilling the vehicle combo, then selecting the default vehicle, changes
        ' SelectedIndex. That raises cmbFahrzeuge_SelectedIndexChanged, so that handler's
        ' write-and-reread cycle also runs during loading.
        Show_Fzg_List_Haupt()

        Show_Waehr_Haupt()

        Sprache_Einstellen_Haupt()

        ' Vollversion decides which of the two logos is shown. Only picLogo has hover and click
        ' handlers, which open the vendor website.
        If Optionen.Vollversion = False Then

            picLogoPrem.Visible = False
            picLogo.Visible = True

        Else

            picLogoPrem.Visible = True
            picLogo.Visible = False

        End If

        Read_Bemerkungen()

        Read_HinwZeitGest()

        ' Hints are shown only after the remarks and hint timing data have been read, and only
        ' when the HinwAnz option is set.
        If Optionen.HinwAnz = True Then Hinweise_Anzeigen()

    End Sub

#End Region

#Region " Beim Schließen des Hauptfensters "

    ''' <summary>
    ''' Saves every data set when the window closes. Del_LeereDateien for "Costs" and "DriverLog"
    ''' runs last, so it sees the files in the state the writes above just left them in.
    ''' </summary>
    Private Sub frmHaupt_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        'Speichern aller Daten:

        Write_Optionen()

        Write_Waehrungen()

        Write_GrafikOptionen()

        Write_FzgListe()

        Write_Kosten()

        Write_JahresUebersGesamt()

        Write_Jahresverbrauch()

        Write_Fahrtenbuch()

        Write_Bemerkungen()

        Write_HinwZeitGest()

        'Überflüssige, leere Dateien löschen:

        Del_LeereDateien("Costs")

        Del_LeereDateien("DriverLog")

    End Sub

#End Region

#Region " Beenden "

    ''' <summary>
    ''' Closing the form raises Closed, so leaving through this menu item also saves all data.
    ''' </summary>
    Private Sub mnuBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBeenden.Click
        Me.Close()
    End Sub

#End Region

#Region " Optionendialog aufrufen "

    ''' <summary>
    ''' The options dialog can change the vehicle, language and currency. The current vehicle's
    ''' costs, driver's log and yearly data are therefore written before the dialog opens and read
    ''' again after it closes.
    ''' </summary>
    Private Sub mnuOptionen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptionen.Click

        'Schreiben der Daten:

        Dim dlgOptionen As frmOptionen
        Dim i As Integer

        Write_Kosten()

        Write_Fahrtenbuch()

        Write_JahresUebersGesamt()

        Write_Jahresverbrauch()

        'Löschen aller Daten:

        For i = 0 To 11

            JahresUebersicht(i).SummeTanken = 0
            JahresUebersicht(i).SummeService = 0
            JahresUebersicht(i).SummeFixKosten = 0
            JahresUebersicht(i).SummeSonstiges = 0

        Next

        'Anzeigen des Dialoges:

        dlgOptionen = New frmOptionen
        ' ShowDialog blocks until the dialog closes, so the re-read below always sees the dialog's
        ' final changes.
        dlgOptionen.ShowDialog()

        'Neueinlesen aller Daten:

        Read_Kosten()

        Read_Fahrtenbuch()

        Read_JahresUebersGesamt()

        Read_JahresVerbrauch()

        Show_Fzg_List_Haupt()

        Sprache_Einstellen_Haupt()

        Show_Waehr_Haupt()

        'Löschen aller alten Daten:

        Del_AlteDaten("Costs")

        Del_AlteDaten("DriverLog")

        ' Del_AlteDaten runs before LoeschenFzgID is reset to Nothing, so any ID the dialog stored
        ' there is still set during those deletions.
        LoeschenFzgID = Nothing

        Update_TabelleAnzeige()

        ' BemerkungenLoeschen is a request flag. It empties the three remark suggestion lists used
        ' by Bemerkung_Vorschlagen and is then reset, so the lists are cleared only once per
        ' request.
        If BemerkungenLoeschen = True Then

            Bemerkungen.Service = Nothing
            Bemerkungen.FixeKosten = Nothing
            Bemerkungen.Sonstiges = Nothing

            BemerkungenLoeschen = False

        End If

        'Aktalisieren der Übersichtsdaten:

        Uebersichten_Aktualisieren()

    End Sub

#End Region

#Region " Fahrtenbuch "

    ''' <summary>
    ''' The driver's log needs a selected vehicle, and a DefFzgID of -1 means none is selected.
    ''' Otherwise a message appears in the current language, with German as the fallback for any
    ''' unknown language.
    ''' </summary>
    Private Sub mnuFahrtenbuch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFahrtenbuch.Click

        Dim dlgFahrtenbuch As New frmFahrtenbuch

        'Falls mindestens ein Fahrzeug im Read_FzgListe gewählt wurde:

        If Optionen.DefFzgID > -1 Then

            dlgFahrtenbuch.ShowDialog()

        Else

            Select Case Optionen.Sprache

                Case "Deutsch"

                    MsgBox("Bitte wählen Sie ein Fahrzeug aus bevor Sie diese Funktion aufrufen!", MsgBoxStyle.OKOnly, "CarOrganizer 1.0")

                Case "English"

                    MsgBox("Please select a vehicle to work with this function!", MsgBoxStyle.OKOnly, "CarOrganizer 1.0")

                Case Else

                    MsgBox("Bitte wählen Sie ein Fahrzeug aus bevor Sie diese Funktion aufrufen!", MsgBoxStyle.OKOnly, "CarOrganizer 1.0")

            End Select

        End If

    End Sub

#End Region

#Region " Auswertung "

    ''' <summary>
    ''' Writes the cost table first, so the stored costs include entries made since the last save
    ''' before the evaluation dialog opens.
    ''' </summary>
    Private Sub mnuAuswertung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAuswertung.Click
        Dim dlgAuswertung As New frmAuswertung
        'Schreiben der Kosten:
        Write_Kosten()

        'Anzeigen des Dialoges:
        dlgAuswertung.ShowDialog()
    End Sub

#End Region

#Region " Taschenrechner aufrufen "

    ''' <summary>
    ''' Opens the calculator non-modally with Show, so the main window stays usable. Each click
    ''' creates a further instance.
    ''' </summary>
    Private Sub mnuTaschenrechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaschenrechner.Click

        Dim frmTR As New frmTaschenrechner

        frmTR.Show()

    End Sub

#End Region

#Region " Währungsrechner aufrufen "

    ''' <summary>
    ''' Same as the calculator: a new non-modal currency calculator opens on each click.
    ''' </summary>
    Private Sub mnuWaehrungsrechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWaehrungsrechner.Click

        Dim frmWR As New frmWaehrRechner

        frmWR.Show()

    End Sub

#End Region

#Region " Anmeldeinfos aufrufen "

    ''' <summary>
    ''' After the activation dialog, the options are saved only if the full version is now set. The
    ''' Load handler then runs again, which re-reads all files and swaps the visible logo.
    ''' </summary>
    Private Sub mnuKaufen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKaufen.Click

        Dim dlgAnmeldung As New frmAnmeldung

        dlgAnmeldung.ShowDialog()

        If Optionen.Vollversion = True Then

            Write_Optionen()

            Call frmHaupt_Load(sender, e)

        End If

    End Sub

#End Region

#Region " Registrierung aufrufen "

    ''' <summary>
    ''' Opens the registration page in the default browser. The German page is used for "Deutsch"
    ''' and for any unknown language.
    ''' </summary>
    Private Sub mnuRegistrierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegistrierung.Click

        Select Case Optionen.Sprache

            Case "Deutsch"

                System.Diagnostics.Process.Start("http://www.vendor.example/php/registr_co.html")

            Case "English"

                System.Diagnostics.Process.Start("http://www.vendor.example/php/registr_co_eng.html")

            Case Else

                System.Diagnostics.Process.Start("http://www.vendor.example/php/registr_co.html")

        End Select

    End Sub

#End Region

#Region " Infoseite aufrufen "

    Private Sub mnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo.Click

        Dim frmInfo As New frmInfo

        frmInfo.ShowDialog()

    End Sub

#End Region

#Region " Hilfedatei aufrufen "

    ''' <summary>
    ''' These relative help paths resolve against the process's current working directory, not the
    ''' executable's folder.
    ''' </summary>
    Private Sub mnuHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHilfe.Click

        Select Case Optionen.Sprache

            Case "Deutsch"

                System.Diagnostics.Process.Start("Source\Help\index.htm")

            Case "English"

                System.Diagnostics.Process.Start("Source\Help\index_eng.htm")

            Case Else

                System.Diagnostics.Process.Start("Source\Help\index.htm")

        End Select

    End Sub

#End Region

#Region " Datumanzeige "

    ''' <summary>
    ''' Reloads only when the chosen month or year differs from the working date. Moving from the
    ''' 3rd to the 17th of the same month only updates Datum. Moving to another month, or to the
    ''' same month number in another year, writes, clears and reloads everything.
    ''' </summary>
    Private Sub dtpDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDatum.ValueChanged

        Dim i As Integer

        If dtpDatum.Value.Month <> Datum.Month Or dtpDatum.Value.Year <> Datum.Year Then

            Write_Kosten()

            Write_Fahrtenbuch()

            Write_JahresUebersGesamt()

            Write_Jahresverbrauch()

            'Löschen aller Daten:

            For i = 0 To 11

                JahresUebersicht(i).SummeTanken = 0
                JahresUebersicht(i).SummeService = 0
                JahresUebersicht(i).SummeFixKosten = 0
                JahresUebersicht(i).SummeSonstiges = 0

            Next

            ' Datum changes only after the writes and before the reads. The writes therefore still
            ' use the old date, and the reads use the new one.
            Datum = dtpDatum.Value

            'Neueinlesen aller Daten:

            Read_Kosten()

            Read_Fahrtenbuch()

            Read_JahresUebersGesamt()

            Read_JahresVerbrauch()

            Update_TabelleAnzeige()

            Uebersichten_Aktualisieren()

        Else

            Datum = dtpDatum.Value

        End If

    End Sub

#End Region

#Region " Einbinden der Homepage durch das picLogo "

    ''' <summary>
    ''' Shows a hand cursor while the pointer rests on the logo, which hints that it can be clicked.
    ''' </summary>
    Private Sub picLogo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogo.MouseHover

        picLogo.Cursor = Cursors.Hand

    End Sub

    Private Sub picLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click

        System.Diagnostics.Process.Start("http://www.vendor.example")

    End Sub

#End Region

#Region " Neuauswahl der Fahrzeugwahl im Hauptfenster "

    ''' <summary>
    ''' Switches the working vehicle. All data is written while DefFzgID still holds the old
    ''' vehicle, and DefFzgID changes only afterwards, so the writes go to the old vehicle and the
    ''' reads come from the new one.
    ''' </summary>
    Private Sub cmbFahrzeuge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFahrzeuge.SelectedIndexChanged

        Dim i As Integer


        'Schreiben aller Daten:

        Write_Kosten()

        Write_Fahrtenbuch()

        Write_JahresUebersGesamt()

        Write_Jahresverbrauch()

        'Löschen aller Daten:

        For i = 0 To 11

            JahresUebersicht(i).SummeTanken = 0
            JahresUebersicht(i).SummeService = 0
            JahresUebersicht(i).SummeFixKosten = 0
            JahresUebersicht(i).SummeSonstiges = 0

        Next

        'Bestimmen des neuen Fahrzeuges:

        If IsNothing(Fahrzeuge) = False Then

            ' Finds the vehicle by display name, and the first vehicle with a matching name wins.
            ' If no name matches, for example while the combo is cleared and SelectedItem is
            ' Nothing, DefFzgID keeps its previous value.
            For i = 0 To UBound(Fahrzeuge)

                If Fahrzeuge(i).Name = cmbFahrzeuge.SelectedItem Then

                    Optionen.DefFzgID = Fahrzeuge(i).ID
                    Exit For

                End If

            Next

        End If

        'Neueinlesen aller Daten:

        Read_Kosten()

        Read_Fahrtenbuch()

        Read_JahresUebersGesamt()

        Read_JahresVerbrauch()

        Uebersichten_Aktualisieren()

        Update_TabelleAnzeige()

    End Sub

#End Region

#Region " Neues Fahrzeug anlegen "

    ''' <summary>
    ''' Opens the same options dialog as mnuOptionen_Click and runs the same write, clear, reread
    ''' and cleanup sequence around it.
    ''' </summary>
    Private Sub cmdNeuesFzg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNeuesFzg.Click

        Dim dlgOptionen As frmOptionen
        Dim i As Integer

        'Schreiben der Daten:

        Write_Kosten()

        Write_JahresUebersGesamt()

        Write_Jahresverbrauch()

        Write_Fahrtenbuch()

        'Löschen aller Daten:

        For i = 0 To 11

            JahresUebersicht(i).SummeTanken = 0
            JahresUebersicht(i).SummeService = 0
            JahresUebersicht(i).SummeFixKosten = 0
            JahresUebersicht(i).SummeSonstiges = 0

        Next

        'Anzeige des Dialoges:

        dlgOptionen = New frmOptionen
        dlgOptionen.ShowDialog()

        'Neueinlesen aller Daten:

        Read_Kosten()

        Read_JahresUebersGesamt()

        Read_JahresVerbrauch()

        Read_Fahrtenbuch()

        Show_Fzg_List_Haupt()

        Sprache_Einstellen_Haupt()

        Show_Waehr_Haupt()

        'Löschen aller alten Daten:

        Del_AlteDaten("Costs")

        Del_AlteDaten("DriverLog")

        LoeschenFzgID = Nothing

        Update_TabelleAnzeige()

        If BemerkungenLoeschen = True Then

            Bemerkungen.Service = Nothing
            Bemerkungen.FixeKosten = Nothing
            Bemerkungen.Sonstiges = Nothing

            BemerkungenLoeschen = False

        End If

        'Aktalisieren der Übersichtsdaten:

        Uebersichten_Aktualisieren()

    End Sub

#End Region

#Region " Sichtbarkeit der Bemerkungstextbox bestimmen "

    ''' <summary>
    ''' The first cost type in either language list shows the mileage and fuel amount boxes. Every
    ''' other type hides them and moves the remarks label and box into the mileage position, with
    ''' the box 64 pixels tall.
    ''' </summary>
    Private Sub cmbKostenarten_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKostenarten.SelectedIndexChanged

        If cmbKostenarten.Text = Kostenarten_De(0) Or cmbKostenarten.Text = Kostenarten_Eng(0) Then

            lblKmStand.Visible = True
            lblBemerkungen.Visible = False
            txtKmStand.Visible = True
            txtBemerkungen.Visible = False
            lblKraftstMenge.Visible = True
            txtKraftstMenge.Visible = True

        Else

            lblKmStand.Visible = False
            lblBemerkungen.Top = lblKmStand.Top
            lblBemerkungen.Left = lblKmStand.Left
            lblBemerkungen.Visible = True
            txtKmStand.Visible = False
            txtBemerkungen.Top = txtKmStand.Top
            txtBemerkungen.Left = txtKmStand.Left
            txtBemerkungen.Height = 64
            txtBemerkungen.Visible = True
            lblKraftstMenge.Visible = False
            txtKraftstMenge.Visible = False

        End If

    End Sub

#End Region

#Region " Eingabe in die Textboxen richtig leiten "

    ''' <summary>
    ''' Kontr_TextBox_Integer may rewrite both the text and the caret position through its ByRef
    ''' arguments. Both are written back, because assigning Text would otherwise leave the caret in
    ''' the wrong place.
    ''' </summary>
    Private Sub txtKmStand_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKmStand.TextChanged

        Dim s As Integer = txtKmStand.SelectionStart
        Dim c As String = txtKmStand.Text

        Call Kontr_TextBox_Integer(c, s)

        txtKmStand.Text = c
        txtKmStand.SelectionStart = s

    End Sub

    ''' <summary>
    ''' Same pattern as the mileage box, but the amount is checked by Kontr_TextBox_Zahl, which
    ''' handles decimal numbers rather than integers.
    ''' </summary>
    Private Sub txtBetrag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBetrag.TextChanged

        Dim s As Integer = txtBetrag.SelectionStart
        Dim c As String = txtBetrag.Text

        Call Kontr_TextBox_Zahl(c, s)

        txtBetrag.Text = c
        txtBetrag.SelectionStart = s

    End Sub

    ''' <summary>
    ''' The fuel amount also goes through Kontr_TextBox_Zahl, so it accepts decimal numbers like the
    ''' amount box.
    ''' </summary>
    Private Sub txtKraftstMenge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKraftstMenge.TextChanged

        Dim s As Integer = txtKraftstMenge.SelectionStart
        Dim c As String = txtKraftstMenge.Text

        Call Kontr_TextBox_Zahl(c, s)

        txtKraftstMenge.Text = c
        txtKraftstMenge.SelectionStart = s

    End Sub

#End Region

#Region " Eingaben hinzufügen "

    ''' <summary>
    ''' Adds one cost row, and does nothing while the amount box is empty. Row layout in
    ''' TabelleKosten: 0 cost type, 1 date, 2 mileage or remark, 3 fuel amount or "#", 4 amount with
    ''' two decimals, 5 currency name.
    ''' </summary>
    Private Sub cmdHinzufuegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHinzufuegen.Click

        Dim i As Integer
        Dim k As Integer = -1
        Dim j As Integer = -1
        Dim r As DataRow

        If txtBetrag.Text <> "" Then

            'Abfrage ob schon ein Fahrzeug ausgewählt wurde:

            If Optionen.DefFzgID = -1 Then

                Select Case Optionen.Sprache

                    Case "Deutsch"

                        MsgBox("Bitte wählen Sie ein Fahrzeug für diese Eingabe aus!", MsgBoxStyle.OKOnly, "CarOrganizer 1.0")

                    Case "English"

                        MsgBox("Please select a vehicle for this entry!", MsgBoxStyle.OKOnly, "CarOrganizer 1.0")

                    Case Else

                        MsgBox("Bitte wählen Sie ein Fahrzeug für diese Eingabe aus!", MsgBoxStyle.OKOnly, "CarOrganizer 1.0")

                End Select

                Exit Sub

            End If

            'Datenübertragung:

            r = TabelleKosten.NewRow

            r(0) = cmbKostenarten.Text
            r(1) = Datum.Date

            ' Fuel rows are recognised by the literal German and English names.
            ' Update_TabelleAnzeige uses the same test when it builds the combined mileage text.
            If cmbKostenarten.Text = "Tanken" Or cmbKostenarten.Text = "Fuel" Then

                r(2) = txtKmStand.Text
                r(3) = txtKraftstMenge.Text

            Else

                r(2) = txtBemerkungen.Text
                ' Non-fuel rows get "#" in column 3. The display builder reads column 3 only for
                ' fuel rows.
                r(3) = "#"

            End If

            ' CSng parses with the current culture, and Format rounds to two decimals. For
            ' example, 12.5 is stored as "12.50", with the culture's decimal separator.
            r(4) = Format(CSng(txtBetrag.Text), "0.00")
            r(5) = Optionen.StdWaehrung.Name

            'Falls die Tabelle der Kosten bereits Inhalte hat, muss überprüft werden, wo der neue Eintrag hingehört (ein Index ist gewählt?):

            If TabelleKosten.Rows.Count > 0 Then

                ' This loop walks TabelleKosten's row count but asks the grid about selection.
                ' That works because the display table holds one row per cost row. The loop does
                ' not stop early, so k ends as the highest selected grid index.
                For i = 0 To TabelleKosten.Rows.Count - 1

                    If grdKosten.IsSelected(i) = True Then

                        k = i

                    End If

                Next

                'Falls ein Index gewählt ist, muss der Eintrag wieder hinzugefügt werden:

                If k > -1 Then

                    'Zuerst muss noch geprüft werden, ob der Eintrag einer des selektierten ist:

                    For i = 0 To TabelleKosten.Rows.Count - 1

                        ' Grid columns 0, 1, 3 and 4 are compared with table columns 0, 1, 4 and
                        ' 5, because the sorted view's row order differs from the table's. The
                        ' first matching table row is taken.
                        If grdKosten.Item(k, 0) = TabelleKosten.Rows(i).Item(0) And grdKosten.Item(k, 1) = TabelleKosten.Rows(i).Item(1) And grdKosten.Item(k, 3) = TabelleKosten.Rows(i).Item(4) And grdKosten.Item(k, 4) = TabelleKosten.Rows(i).Item(5) Then

                            j = i
                            Exit For

                        End If

                    Next

                End If

                'Wiedereinfügen des eigabedatensatzes::

                If j > -1 Then

                    ' The new row goes directly after the matched row. For example, if the
                    ' selected grid row matches table row 5, the new row is inserted at index 6.
                    ' Without a selection or a match, it is appended.
                    TabelleKosten.Rows.InsertAt(r, j + 1)

                Else

                    TabelleKosten.Rows.Add(r)

                End If

            Else

                'Hinzufügen des Eintrages, falls die Tabelle leer ist:

                TabelleKosten.Rows.Add(r)

            End If

            'Aktualisieren der Anzeige:

            Update_TabelleAnzeige()

            'Aktualisieren des Km_Standes:

            If txtKmStand.Text <> "" Then

                ' The vehicle's stored mileage is updated only when a mileage was entered, and
                ' only on the vehicle whose ID equals DefFzgID.
                If IsNothing(Fahrzeuge) = False Then

                    For i = 0 To UBound(Fahrzeuge)

                        If Fahrzeuge(i).ID = Optionen.DefFzgID Then

                            Fahrzeuge(i).KmStand = txtKmStand.Text
                            Exit For

                        End If

                    Next

                End If

            End If

            'Eventuelle Bemerkung speichern:

            Bemerkung_Speichern()

            'Efektifieren der Eingaben und Bereinigen der Textfelder:

            txtKmStand.Text = ""
            ' These resets come after Bemerkung_Speichern and the mileage update, because both
            ' still read the input boxes.
            txtKraftstMenge.Text = ""
            txtBemerkungen.Text = ""
            txtBetrag.Text = ""

            ' Focus returns to the cost-type combo, ready for the next entry.
            cmbKostenarten.Focus()

            'Aktualisieren der Übersichten:

            Uebersichten_Aktualisieren()

        End If

    End Sub

#End Region

#Region " Entferen von Einträgen "

    ''' <summary>
    ''' Removes the selected grid rows from TabelleKosten after the user confirms. The selected rows
    ''' are first copied into detached rows created from TabelleKostenAnzeige, so the copies are
    ''' kept even though the grid is rebuilt later.
    ''' </summary>
    Private Sub cmdEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEntfernen.Click

        Dim i As Integer
        Dim j As Integer
        Dim msg As String

        Dim LoeschenZeile() As DataRow

        'Überprüfen der markierten Einträge:

        For i = 0 To TabelleKostenAnzeige.Rows.Count - 1

            If grdKosten.IsSelected(i) = True Then

                'Neues Element hinzufügen:

                If IsNothing(LoeschenZeile) Then

                    ' The array starts as Nothing and grows by one element for each selected row.
                    ReDim LoeschenZeile(0)

                Else

                    ReDim Preserve LoeschenZeile(UBound(LoeschenZeile) + 1)

                End If

                'Feststellen des zu löschenden Eintrages:

                LoeschenZeile(UBound(LoeschenZeile)) = TabelleKostenAnzeige.NewRow

                LoeschenZeile(UBound(LoeschenZeile)).Item(0) = grdKosten.Item(i, 0)
                LoeschenZeile(UBound(LoeschenZeile)).Item(1) = grdKosten.Item(i, 1)
                LoeschenZeile(UBound(LoeschenZeile)).Item(2) = grdKosten.Item(i, 2)
                LoeschenZeile(UBound(LoeschenZeile)).Item(3) = grdKosten.Item(i, 3)
                LoeschenZeile(UBound(LoeschenZeile)).Item(4) = grdKosten.Item(i, 4)

            End If

        Next

        'Löschen der gewählen Einträge:

        If IsNothing(LoeschenZeile) = False Then

            'Frage, ob gewählte Einträge gelöscht werden sollen:

            Select Case Optionen.Sprache

                Case "Deutsch"

                    msg = "Möchten Sie die selektierten Daten wirklich löschen?"

                Case "English"

                    msg = "Do you really want to delete the selected items?"

                Case Else

                    msg = "Möchten Sie die selektierten Daten wirklich löschen?"

            End Select

            ' Answering No clears every selection and leaves the cost table unchanged.
            If MsgBox(msg, MsgBoxStyle.YesNo, "CarOrganizer 1.0") = MsgBoxResult.No Then

                'Abwählen der Einträge:

                For i = 0 To TabelleKostenAnzeige.Rows.Count - 1

                    grdKosten.UnSelect(i)

                Next

                Exit Sub

            End If

            'Löschen der gewählten Einträge (der gleichen daten vom 1. Eintrag der Tabelle:

            For i = 0 To UBound(LoeschenZeile)

                ' For each copied row, only the first table row with the same type, date, amount
                ' and currency is removed. With two identical entries and one selected, just one
                ' of them goes. Exit For also stops the index from running past the shortened row
                ' collection.
                For j = 0 To TabelleKosten.Rows.Count - 1

                    If LoeschenZeile(i).Item(0) = TabelleKosten.Rows(j).Item(0) And LoeschenZeile(i).Item(1) = TabelleKosten.Rows(j).Item(1) And LoeschenZeile(i).Item(3) = TabelleKosten.Rows(j).Item(4) And LoeschenZeile(i).Item(4) = TabelleKosten.Rows(j).Item(5) Then

                        TabelleKosten.Rows.Remove(TabelleKosten.Rows(j))

                        Exit For

                    End If

                Next

            Next

        End If

        'Aktualisieren der Anzeige:

        Update_TabelleAnzeige()

        'Aktualisieren der Übersichten:

        Uebersichten_Aktualisieren()

    End Sub

#End Region

#Region " Ändern der Auswahl des DataGrid "

    ''' <summary>
    ''' HitTest returns -1 when the click is not on a data row, and then nothing happens. A left
    ''' click clears all selections before the subtotal is recalculated.
    ''' </summary>
    Private Sub grdKosten_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdKosten.MouseDown

        Dim i As Integer
        Dim j As Integer = grdKosten.HitTest(e.X, e.Y).Row

        If j > -1 Then

            If e.Button = MouseButtons.Left Then 'Wahl der Zeile bei Klick mit der linken Maus

                'Abwählen der Einträge
                For i = 0 To TabelleKostenAnzeige.Rows.Count - 1

                    grdKosten.UnSelect(i)

                Next

                Call grdKosten_CurrentCellChanged(sender, e)

            ElseIf e.Button = MouseButtons.Right Then 'Wahl der Zeile bei Klick mit der rechten Maus

                ' A right click selects the row under the pointer and makes column 0 of that row
                ' the current cell before the subtotal is recalculated.
                grdKosten.Select(j)

                grdKosten.CurrentCell = New DataGridCell(j, 0)

                Call grdKosten_CurrentCellChanged(sender, e)

            End If

        End If

    End Sub

    ''' <summary>
    ''' mdlBerechnungen.ZwischenSumme fills the local value through its ByRef argument. The call is
    ''' qualified because the local variable has the same name. A result above -1, such as 12.5,
    ''' appears as "12.50"; anything else appears as "Fehler".
    ''' </summary>
    Private Sub grdKosten_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdKosten.CurrentCellChanged

        Dim ZwischenSumme As Single

        mdlBerechnungen.ZwischenSumme(grdKosten, ZwischenSumme)

        If ZwischenSumme > -1 Then

            lblZwischenSummeBetrag.Text = Format(ZwischenSumme, "0.00")

        Else

            lblZwischenSummeBetrag.Text = "Fehler"

        End If

    End Sub

#End Region

#Region " Return bei Textboxen abfangen "

    ''' <summary>
    ''' Enter (character 13) moves focus from mileage to fuel amount, and from there to the amount
    ''' box.
    ''' </summary>
    Private Sub txtKmStand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKmStand.KeyPress

        If e.KeyChar = Chr(13) Then

            txtKraftstMenge.Focus()

        End If

    End Sub

    Private Sub txtKraftstMenge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKraftstMenge.KeyPress

        If e.KeyChar = Chr(13) Then

            txtBetrag.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Suggests a stored remark after each key release, but only when some text is typed and the
    ''' option to save remarks is on.
    ''' </summary>
    Private Sub txtBemerkungen_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBemerkungen.KeyUp

        If txtBemerkungen.Text <> "" And Optionen.BemSpeichern = True Then

            Call Bemerkung_Vorschlagen(txtBemerkungen)

        End If

    End Sub

    ''' <summary>
    ''' Enter in the amount box adds the entry, just like the Add button.
    ''' </summary>
    Private Sub txtBetrag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBetrag.KeyPress

        If e.KeyChar = Chr(13) Then

            Call cmdHinzufuegen_Click(sender, e)

        End If

    End Sub

#End Region

#Region " Fahrzeugliste anzeigen "

    ''' <summary>
    ''' Refills the vehicle combo in array order and selects the vehicle whose ID equals DefFzgID.
    ''' If no ID matches, for example with DefFzgID -1, nothing is selected. Selection goes by name,
    ''' so the first item with that name is picked.
    ''' </summary>
    Private Sub Show_Fzg_List_Haupt()

        Dim i As Integer

        'Säubern der Combobox:

        cmbFahrzeuge.Items.Clear()
        cmbFahrzeuge.Text = ""

        'Anzeigen der Fahrzeugliste:

        If IsNothing(Fahrzeuge) = False Then

            'Füllen der Liste:

            For i = 0 To UBound(Fahrzeuge)

                cmbFahrzeuge.Items.Add(Fahrzeuge(i).Name)

            Next

            'Auswählen des Standardfahrzeuges:

            For i = 0 To UBound(Fahrzeuge)

                If Fahrzeuge(i).ID = Optionen.DefFzgID Then

                    cmbFahrzeuge.SelectedItem = Fahrzeuge(i).Name
                    Exit For

                End If

            Next

        End If

    End Sub

#End Region

#Region " Anzeigen der hinterlegten Währungen "

    ''' <summary>
    ''' Shows the standard currency's name next to the subtotal, total and amount fields.
    ''' </summary>
    Private Sub Show_Waehr_Haupt()

        lblZwischenSummeWaehr.Text = Optionen.StdWaehrung.Name
        lblSummeWaehr.Text = Optionen.StdWaehrung.Name
        lblBetragWaehr.Text = Optionen.StdWaehrung.Name

    End Sub

#End Region

#Region " Sprache einstellen "

    ''' <summary>
    ''' Sets every caption for the current language. It refills the cost-type combo from that
    ''' language's list and preselects its first entry.
    ''' </summary>
    Private Sub Sprache_Einstellen_Haupt()

        Dim i As Integer

        Select Case Optionen.Sprache

            Case "Deutsch"

                mnuDatei.Text = "Datei"
                mnuBeenden.Text = "Beenden"
                mnuExtras.Text = "Extras"
                mnuOptionen.Text = "Optionen"
                mnuFahrtenbuch.Text = "Fahrtenbuch"
                mnuAuswertung.Text = "Auswertung"
                mnuTaschenrechner.Text = "Taschenrechner"
                mnuWaehrungsrechner.Text = "Währungsrechner"
                mnuRegistrierung.Text = "Registrierung (via Internet)"
                mnuKaufen.Text = "Vollversion anmelden / kaufen (2,95 €)"
                mnuInfo.Text = "Info..."
                mnuHilfe.Text = "Hilfe"

                lblDatum.Text = "Datum"
                lblFahrzeug.Text = "Fahrzeug"
                cmdNeuesFzg.Text = "Neues Fzg..."

                'Füllen der Combobox:

                lblKostenart.Text = "Kostenart"
                cmbKostenarten.Items.Clear()

                For i = 0 To UBound(Kostenarten_De)

                    cmbKostenarten.Items.Add(Kostenarten_De(i))

                Next

                cmbKostenarten.Text = Kostenarten_De(0)
                lblKmStand.Text = "km Stand"
                lblKraftstMenge.Text = "Menge [l]"
                lblBemerkungen.Text = "Bemerkungen"
                lblBetrag.Text = "Betrag"
                cmdHinzufuegen.Text = "Hinzufügen"
                cmdEntfernen.Text = "Entfernen"
                lblZwischensumme.Text = "Zwischensumme:"
                lblSumme.Text = "Summe:"

            Case "English"

                mnuDatei.Text = "File"
                mnuBeenden.Text = "Exit"
                mnuExtras.Text = "Tools"
                mnuOptionen.Text = "Options"
                mnuFahrtenbuch.Text = "Driver's log"
                mnuAuswertung.Text = "Evaluation"
                mnuTaschenrechner.Text = "Calculator"
                mnuWaehrungsrechner.Text = "Currency calculator"
                mnuRegistrierung.Text = "Register (via Internet)"
                mnuKaufen.Text = "Buy / activate full version (2,95 €)"
                mnuInfo.Text = "About..."
                mnuHilfe.Text = "Help"

                lblDatum.Text = "Date"
                lblFahrzeug.Text = "Vehicle"
                cmdNeuesFzg.Text = "New Vehicle..."

                'Füllen der Combobox:

                lblKostenart.Text = "Categorie"
                cmbKostenarten.Items.Clear()

                For i = 0 To UBound(Kostenarten_Eng)

                    cmbKostenarten.Items.Add(Kostenarten_Eng(i))

                Next

                cmbKostenarten.Text = Kostenarten_Eng(0)
                lblKmStand.Text = "Mileage"
                lblKraftstMenge.Text = "Amount [l]"
                lblBemerkungen.Text = "Remarks"
                lblBetrag.Text = "Price"
                cmdHinzufuegen.Text = "Add"
                cmdEntfernen.Text = "Remove"
                lblZwischensumme.Text = "Subtotal"
                lblSumme.Text = "Total:"

            Case Else

                ' An unknown language is replaced by "Deutsch" and the method calls itself once.
                ' The second call takes the "Deutsch" branch, so the recursion ends, and
                ' Write_Optionen later saves the corrected value.
                Optionen.Sprache = "Deutsch"
                Call Sprache_Einstellen_Haupt()

        End Select

    End Sub

#End Region

#Region " Update der Tabellenanzeige "

    ''' <summary>
    ''' Rebuilds the display table from TabelleKosten each time with column names in the current
    ''' language. Each grid column style's MappingName is set to the same names, because a style
    ''' applies only to a column whose name it matches. This assumes the designer created
    ''' TableStyles(0) with five column styles.
    ''' </summary>
    Private Sub Update_TabelleAnzeige()

        Dim Summe As Single
        Dim i As Integer
        Dim r As DataRow

        'Neuordnen:

        TabelleKostenAnzeige = New DataTable("KostenAnzeige")
        ViewTabelleKostenAnzeige = New DataView(TabelleKostenAnzeige)

        Select Case Optionen.Sprache

            Case "Deutsch"

                TabelleKostenAnzeige.Columns.Add("Kostenart")
                TabelleKostenAnzeige.Columns.Add("Datum")
                TabelleKostenAnzeige.Columns.Add("Bemerkungen")
                TabelleKostenAnzeige.Columns.Add("Betrag")
                TabelleKostenAnzeige.Columns.Add("Währung")

                grdKosten.TableStyles(0).GridColumnStyles(0).HeaderText = "Kostenart"
                grdKosten.TableStyles(0).GridColumnStyles(1).HeaderText = "Datum"
                grdKosten.TableStyles(0).GridColumnStyles(2).HeaderText = "Bemerkungen"
                grdKosten.TableStyles(0).GridColumnStyles(3).HeaderText = "Betrag"
                grdKosten.TableStyles(0).GridColumnStyles(4).HeaderText = "Währung"

                grdKosten.TableStyles(0).GridColumnStyles(0).MappingName = "Kostenart"
                grdKosten.TableStyles(0).GridColumnStyles(1).MappingName = "Datum"
                grdKosten.TableStyles(0).GridColumnStyles(2).MappingName = "Bemerkungen"
                grdKosten.TableStyles(0).GridColumnStyles(3).MappingName = "Betrag"
                grdKosten.TableStyles(0).GridColumnStyles(4).MappingName = "Währung"

            Case "English"

                TabelleKostenAnzeige.Columns.Add("Categorie")
                TabelleKostenAnzeige.Columns.Add("Date")
                TabelleKostenAnzeige.Columns.Add("Remarks")
                TabelleKostenAnzeige.Columns.Add("Price")
                TabelleKostenAnzeige.Columns.Add("Currency")

                grdKosten.TableStyles(0).GridColumnStyles(0).HeaderText = "Categorie"
                grdKosten.TableStyles(0).GridColumnStyles(1).HeaderText = "Date"
                grdKosten.TableStyles(0).GridColumnStyles(2).HeaderText = "Remarks"
                grdKosten.TableStyles(0).GridColumnStyles(3).HeaderText = "Price"
                grdKosten.TableStyles(0).GridColumnStyles(4).HeaderText = "Currency"

                grdKosten.TableStyles(0).GridColumnStyles(0).MappingName = "Categorie"
                grdKosten.TableStyles(0).GridColumnStyles(1).MappingName = "Date"
                grdKosten.TableStyles(0).GridColumnStyles(2).MappingName = "Remarks"
                grdKosten.TableStyles(0).GridColumnStyles(3).MappingName = "Price"
                grdKosten.TableStyles(0).GridColumnStyles(4).MappingName = "Currency"

            Case Else

                TabelleKostenAnzeige.Columns.Add("Kostenart")
                TabelleKostenAnzeige.Columns.Add("Datum")
                TabelleKostenAnzeige.Columns.Add("Bemerkungen")
                TabelleKostenAnzeige.Columns.Add("Betrag")
                TabelleKostenAnzeige.Columns.Add("Währung")

                grdKosten.TableStyles(0).GridColumnStyles(0).HeaderText = "Kostenart"
                grdKosten.TableStyles(0).GridColumnStyles(1).HeaderText = "Datum"
                grdKosten.TableStyles(0).GridColumnStyles(2).HeaderText = "Bemerkungen"
                grdKosten.TableStyles(0).GridColumnStyles(3).HeaderText = "Betrag"
                grdKosten.TableStyles(0).GridColumnStyles(4).HeaderText = "Währung"

                grdKosten.TableStyles(0).GridColumnStyles(0).MappingName = "Kostenart"
                grdKosten.TableStyles(0).GridColumnStyles(1).MappingName = "Datum"
                grdKosten.TableStyles(0).GridColumnStyles(2).MappingName = "Bemerkungen"
                grdKosten.TableStyles(0).GridColumnStyles(3).MappingName = "Betrag"
                grdKosten.TableStyles(0).GridColumnStyles(4).MappingName = "Währung"

        End Select

        'Füllen der Tabelle:

        If TabelleKosten.Rows.Count > 0 Then

            For i = 0 To TabelleKosten.Rows.Count - 1

                r = TabelleKostenAnzeige.NewRow

                r(0) = TabelleKosten.Rows(i).Item(0)
                r(1) = TabelleKosten.Rows(i).Item(1)

                ' Fuel rows combine mileage and litres. For example, "45210" and "38.5" become
                ' "45210 km (38.5 l)", mileage alone becomes "45210 km", litres alone becomes
                ' "38.5 l", and neither gives an empty text. Other rows show their remark
                ' unchanged.
                If r(0) = "Tanken" Or r(0) = "Fuel" Then

                    If TabelleKosten.Rows(i).Item(2) <> "" And TabelleKosten.Rows(i).Item(3) <> "" Then

                        r(2) = TabelleKosten.Rows(i).Item(2) & " km (" & TabelleKosten.Rows(i).Item(3) & " l)"

                    ElseIf TabelleKosten.Rows(i).Item(2) <> "" And TabelleKosten.Rows(i).Item(3) = "" Then

                        r(2) = TabelleKosten.Rows(i).Item(2) & " km"

                    ElseIf TabelleKosten.Rows(i).Item(2) = "" And TabelleKosten.Rows(i).Item(3) <> "" Then

                        r(2) = TabelleKosten.Rows(i).Item(3) & " l"

                    Else

                        r(2) = ""

                    End If

                Else

                    r(2) = TabelleKosten.Rows(i).Item(2)

                End If

                ' Table columns 4 and 5, amount and currency, become display columns 3 and 4. This
                ' is the mapping that the add and remove handlers rely on when they compare grid
                ' cells with table rows.
                r(3) = TabelleKosten.Rows(i).Item(4)
                r(4) = TabelleKosten.Rows(i).Item(5)

                TabelleKostenAnzeige.Rows.Add(r)

            Next

        End If

        ' The grid is bound to the view, and the view is sorted by the cost-type column. Display
        ' order is therefore not table order.
        grdKosten.DataSource = ViewTabelleKostenAnzeige

        Select Case Optionen.Sprache

            Case "Deutsch"

                ViewTabelleKostenAnzeige.Sort = "Kostenart"

            Case "English"

                ViewTabelleKostenAnzeige.Sort = "Categorie"

            Case Else

                ViewTabelleKostenAnzeige.Sort = "Kostenart"

        End Select

        ' The subtotal is reset because any previous selection does not carry over to the rebuilt
        ' grid. GesamtSumme returns the total through its ByRef argument, and a value not above -1
        ' appears as "Fehler".
        lblZwischenSummeBetrag.Text = "0.00"
        GesamtSumme(TabelleKosten, Summe)

        If Summe > -1 Then

            lblSummeBetrag.Text = Format(Summe, "0.00")

        Else

            lblSummeBetrag.Text = "Fehler"

        End If

    End Sub

#End Region

#Region " Bemerkung abspeichern "

    ''' <summary>
    ''' Appends the current remark text to the suggestion list for service, fixed costs or
    ''' miscellaneous. The list is chosen by the cost-type text in the current language. Fuel,
    ''' unknown types and unknown languages store nothing. Empty or repeated text is appended too.
    ''' </summary>
    Public Sub Bemerkung_Speichern()

        Select Case Optionen.Sprache

            Case "Deutsch"

                Select Case cmbKostenarten.Text

                    Case "Tanken"


                    Case "Service"

                        If Not IsNothing(Bemerkungen.Service) Then

                            ' ReDim Preserve grows the list by one slot and keeps the existing
                            ' entries. A list that is still Nothing is created with one slot
                            ' instead.
                            ReDim Preserve Bemerkungen.Service(UBound(Bemerkungen.Service) + 1)

                        Else

                            ReDim Bemerkungen.Service(0)

                        End If

                        Bemerkungen.Service(UBound(Bemerkungen.Service)) = txtBemerkungen.Text

                    Case "Fixe Kosten"

                        If Not IsNothing(Bemerkungen.FixeKosten) Then

                            ReDim Preserve Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten) + 1)

                        Else

                            ReDim Bemerkungen.FixeKosten(0)

                        End If

                        Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten)) = txtBemerkungen.Text

                    Case "Sonstiges"

                        If Not IsNothing(Bemerkungen.Sonstiges) Then

                            ReDim Preserve Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges) + 1)

                        Else

                            ReDim Bemerkungen.Sonstiges(0)

                        End If

                        Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges)) = txtBemerkungen.Text

                    Case Else


                End Select

            Case "English"

                Select Case cmbKostenarten.Text

                    Case "Fuel"


                    Case "Service"

                        If Not IsNothing(Bemerkungen.Service) Then

                            ReDim Preserve Bemerkungen.Service(UBound(Bemerkungen.Service) + 1)

                        Else

                            ReDim Bemerkungen.Service(0)

                        End If

                        Bemerkungen.Service(UBound(Bemerkungen.Service)) = txtBemerkungen.Text

                    Case "Fix costs"

                        If Not IsNothing(Bemerkungen.FixeKosten) Then

                            ReDim Preserve Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten) + 1)

                        Else

                            ReDim Bemerkungen.FixeKosten(0)

                        End If

                        Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten)) = txtBemerkungen.Text

                    Case "Miscellaneous"

                        If Not IsNothing(Bemerkungen.Sonstiges) Then

                            ReDim Preserve Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges) + 1)

                        Else

                            ReDim Bemerkungen.Sonstiges(0)

                        End If

                        Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges)) = txtBemerkungen.Text

                    Case Else


                End Select

            Case Else


        End Select

    End Sub

#End Region

#Region " Bemerkungen schon während des Schreibens vorschlagen "

    ''' <summary>
    ''' Autocompletes a remark from the stored list for the selected cost type. The list is chosen
    ''' by combo index, so this works the same in both languages. Index 0, fuel, and any other index
    ''' suggest nothing.
    ''' </summary>
    Private Sub Bemerkung_Vorschlagen(ByRef txtText As TextBox)

        Dim i As Integer
        Dim altText As String = txtText.Text

        Select Case cmbKostenarten.SelectedIndex

            Case 0  'Tanken

            Case 1  'Service

                If Not IsNothing(Bemerkungen.Service) Then

                    For i = 0 To UBound(Bemerkungen.Service)

                        ' Mid with the typed length gives the stored remark's prefix. The first
                        ' remark that starts with the typed text and is not identical to it is
                        ' used. For example, typed "Oil" with stored "Oil change" gives the text
                        ' "Oil change" with selection start 3 and length 7, so further typing
                        ' replaces the suggested part.
                        If txtText.Text = Mid(Bemerkungen.Service(i), 1, Len(txtText.Text)) And txtText.Text <> Bemerkungen.Service(i) Then

                            txtText.Text = Bemerkungen.Service(i)
                            txtText.SelectionStart = Len(altText)
                            txtText.SelectionLength = Len(txtText.Text) - txtText.SelectionStart

                            Exit For

                        End If

                    Next

                End If

            Case 2  'Fixe Kosten

                If Not IsNothing(Bemerkungen.FixeKosten) Then

                    For i = 0 To UBound(Bemerkungen.FixeKosten)

                        ' Same prefix matching as for service, applied to the fixed-cost remarks.
                        If txtText.Text = Mid(Bemerkungen.FixeKosten(i), 1, Len(txtText.Text)) And txtText.Text <> Bemerkungen.FixeKosten(i) Then

                            txtText.Text = Bemerkungen.FixeKosten(i)
                            txtText.SelectionStart = Len(altText)
                            txtText.SelectionLength = Len(txtText.Text) - txtText.SelectionStart

                            Exit For

                        End If

                    Next

                End If

            Case 3  'Sonstiges

                If Not IsNothing(Bemerkungen.Sonstiges) Then

                    For i = 0 To UBound(Bemerkungen.Sonstiges)

                        ' Same prefix matching again, applied to the miscellaneous remarks.
                        If txtText.Text = Mid(Bemerkungen.Sonstiges(i), 1, Len(txtText.Text)) And txtText.Text <> Bemerkungen.Sonstiges(i) Then

                            txtText.Text = Bemerkungen.Sonstiges(i)
                            txtText.SelectionStart = Len(altText)
                            txtText.SelectionLength = Len(txtText.Text) - txtText.SelectionStart

                            Exit For

                        End If

                    Next

                End If

            Case Else

        End Select

    End Sub

#End Region

End Class
