' Main window of the vehicle cost program. At start it reads options, currencies, vehicles, costs,
' driver's log, yearly overviews, remarks and hint times, and on close it writes each of them
' back. The grid shows TabelleKostenAnzeige, a display copy that Update_TabelleAnzeige rebuilds
' from TabelleKosten after every change. A change of month or year, vehicle or options follows one
' order: write the current data, zero the twelve monthly sums, change Datum or Optionen.DefFzgID,
' read again, then refresh the grid and overviews. Multi-selection in the grid takes two steps:
' MouseDown records rows in SelZeilen and clears the grid, and CurrentCellChanged selects them
' again.
Option Explicit On

Public Class frmHaupt

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Set True by a backspace in txtBemerkungen and back to False after each added entry, so once
    ''' the user deletes characters, no completion overwrites the shortened text until the next
    ''' entry.
    ''' </summary>
    Private BemZeigenAbbr As Boolean = False                                                'Vorschläge für Bemerkungen bei Eingabe 
    'nicht anzeigen, wenn Abbr.Funktion verwendet wurde
    Private SelZeilen() As Integer                                                          'selektierte Zeile in Grid-Kosten

#Region " mit FormLoad voll- und Value-Changed gemeinsame Aktionen"

    ''' <summary>
    ''' Startup order matters: folders are created before any Read_ call, and Datum and the options
    ''' (including DefFzgID) are set before the cost, log and yearly reads, the same order the other
    ''' handlers keep when they change date or vehicle.
    ''' </summary>
    Private Sub frmHaupt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Create_Ordner()

        FormHaupt = Me
        Datum = Today.Date

        Read_Optionen()
        Read_Waehrungen()
        Read_GrafikOptionen()
        ' Runs before Sprache_Einstellen_Haupt, which fills the category list from Kostenarten_De
        ' or Kostenarten_Eng.
        Establish_Kostenarten()

        Read_Fahrtenbuch()
        Read_FzgListe()
        Read_Kosten()
        Read_JahresUebersGesamt()
        Read_JahresVerbrauch()

        ' Grid and overviews are built only after all reads, since Update_TabelleAnzeige copies
        ' whatever TabelleKosten holds at that moment.
        Update_TabelleAnzeige()
        Uebersichten_Aktualisieren()

        ' Selecting the default vehicle in the list raises cmbFahrzeuge_SelectedIndexChanged,
        ' which writes and reads that vehicle's data once more.
        Show_Fzg_List_Haupt()
        Show_Waehr_Haupt()
        Sprache_Einstellen_Haupt()

        ' mnuKaufen_Click runs this whole handler again after activation, so the logo switch takes
        ' effect at once.
        If Not Optionen.Vollversion Then
            picLogoPrem.Visible = False
            picLogo.Visible = True
        Else
            picLogoPrem.Visible = True
            picLogo.Visible = False
        End If

        Read_Bemerkungen()

        ' Hint times are always read, but the hints are shown only when Optionen.HinwAnz is set.
        Read_HinwZeitGest()
        If Optionen.HinwAnz Then
            Hinweise_Anzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the load: each data set read at start is written back, and only then is
    ''' Del_LeereDateien called for "Costs" and "DriverLog".
    ''' </summary>
    Private Sub frmHaupt_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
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

        Del_LeereDateien("Costs")
        Del_LeereDateien("DriverLog")
    End Sub

#End Region

#Region " Menüs von frmHaupt"

    Private Sub mnuBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBeenden.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Current data is written and the monthly sums are zeroed before the options dialog.
    ''' Afterwards, data, vehicle list, language and currency display are all read again, so
    ''' whatever the dialog changed in the shared Optionen takes effect here.
    ''' </summary>
    Private Sub mnuOptionen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionen.Click
        Write_Kosten()
        Write_Fahrtenbuch()
        Write_JahresUebersGesamt()
        Write_Jahresverbrauch()

        ' Months 0 to 11; the sums are cleared so the reads after the dialog start from zero.
        For i As Integer = 0 To 11
            JahresUebersicht(i).SummeTanken = 0
            JahresUebersicht(i).SummeService = 0
            JahresUebersicht(i).SummeFixKosten = 0
            JahresUebersicht(i).SummeSonstiges = 0
        Next

        Call New frmOptionen().ShowDialog()

        Read_Kosten()
        Read_Fahrtenbuch()
        Read_JahresUebersGesamt()
        Read_JahresVerbrauch()
        Show_Fzg_List_Haupt()
        Sprache_Einstellen_Haupt()
        Show_Waehr_Haupt()

        ' LoeschenFzgID is cleared only after Del_AlteDaten has run for both costs and driver's
        ' log.
        Del_AlteDaten("Costs")
        Del_AlteDaten("DriverLog")
        LoeschenFzgID = Nothing

        Update_TabelleAnzeige()
        ' BemerkungenLoeschen is a one-shot request: the stored suggestions of all three remark
        ' categories are dropped, and the flag is reset so this happens once.
        If BemerkungenLoeschen Then
            Bemerkungen.Service = Nothing
            Bemerkungen.FixeKosten = Nothing
            Bemerkungen.Sonstiges = Nothing

            BemerkungenLoeschen = False
        End If
        Uebersichten_Aktualisieren()
    End Sub

    ''' <summary>
    ''' A DefFzgID of -1 means no vehicle is chosen. The driver's log opens only with a vehicle;
    ''' otherwise a message appears in the current language, German for any unknown language.
    ''' </summary>
    Private Sub mnuFahrtenbuch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFahrtenbuch.Click
        Dim FrmFahrtenbuch As New frmFahrtenbuch

        If Optionen.DefFzgID > -1 Then
            FrmFahrtenbuch.ShowDialog()
        Else
            Select Case Optionen.Sprache
                Case "Deutsch"
                    MsgBox("Bitte wählen Sie ein Fahrzeug aus bevor Sie diese Funktion aufrufen!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("Please select a vehicle to work with this function!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Bitte wählen Sie ein Fahrzeug aus bevor Sie diese Funktion aufrufen!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Costs are saved first, so the files match the grid when the evaluation dialog opens.
    ''' </summary>
    Private Sub mnuAuswertung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAuswertung.Click
        Dim FrmAuswertung As New frmAuswertung

        Write_Kosten()

        FrmAuswertung.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opened modeless with Show, so the calculator stays usable beside the main window; each click
    ''' creates a new instance.
    ''' </summary>
    Private Sub mnuTaschenrechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaschenrechner.Click
        Dim FrmTaschenrechner As New frmTaschenrechner

        FrmTaschenrechner.Show()
    End Sub

    Private Sub mnuWaehrungsrechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWaehrungsrechner.Click
        Dim FrmWaehrungsrechner As New frmWaehrRechner

        FrmWaehrungsrechner.Show()
    End Sub

    ''' <summary>
    ''' If the purchase dialog leaves the full version active, the options are saved at once and the
    ''' whole startup sequence runs again to reload data and switch the logo.
    ''' </summary>
    Private Sub mnuKaufen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKaufen.Click
        Dim FrmAnmeldung As New frmAnmeldung

        FrmAnmeldung.ShowDialog()

        If Optionen.Vollversion Then
            Write_Optionen()
            frmHaupt_Load(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Opens the registration page in the default browser; the English page is used only when the
    ''' language is English.
    ''' </summary>
    Private Sub mnuRegistrierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegistrierung.Click
        Select Case Optionen.Sprache
            Case "Deutsch"
                Process.Start("http://www.vendor.example/php/registr_co.html")
            Case "English"
                Process.Start("http://www.vendor.example/php/registr_co_eng.html")
            Case Else
                Process.Start("http://www.vendor.example/php/registr_co.html")
        End Select
    End Sub

    Private Sub mnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo.Click
        Dim FrmInfo As New frmInfo

        FrmInfo.ShowDialog()
    End Sub

    ''' <summary>
    ''' The help path is relative, so Process.Start resolves it against the current working
    ''' directory; the German pages are the default.
    ''' </summary>
    Private Sub mnuHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHilfe.Click
        Select Case Optionen.Sprache
            Case "Deutsch"
                Process.Start("Source\Help\index.htm")
            Case "English"
                Process.Start("Source\Help\index_eng.htm")
            Case Else
                Process.Start("Source\Help\index.htm")
        End Select


    End Sub

#End Region

#Region " Datum geändert / Logo angeklickt"

    ''' <summary>
    ''' Only a change of month or year saves and reloads. For example, moving from 31 May to 1 June
    ''' reloads, while moving from 3 May to 20 May only updates Datum.
    ''' </summary>
    Private Sub dtpDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDatum.ValueChanged
        'wenn Monat oder Jahr geändert wurde -> aktuelle Daten speichern
        If dtpDatum.Value.Month <> Datum.Month Or dtpDatum.Value.Year <> Datum.Year Then
            Write_Kosten()
            Write_Fahrtenbuch()
            Write_JahresUebersGesamt()
            Write_Jahresverbrauch()

            'Jahresübersicht Summen auf Null setzen
            For i As Integer = 0 To 11
                JahresUebersicht(i).SummeTanken = 0
                JahresUebersicht(i).SummeService = 0
                JahresUebersicht(i).SummeFixKosten = 0
                JahresUebersicht(i).SummeSonstiges = 0
            Next

            ' Datum is set between the writes and the reads, so the writes still use the old month
            ' and the reads the new one.
            Datum = dtpDatum.Value

            Read_Kosten()
            Read_Fahrtenbuch()
            Read_JahresUebersGesamt()
            Read_JahresVerbrauch()

            Update_TabelleAnzeige()
            Uebersichten_Aktualisieren()
        Else 'bloß Tag geändert, einfach nur Datum geändert, keine Updates notwendig
            Datum = dtpDatum.Value
        End If
    End Sub

    ''' <summary>
    ''' The hand cursor marks the logo as clickable; the click handlers below open the web site.
    ''' </summary>
    Private Sub picLogo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogo.MouseHover
        picLogo.Cursor = Cursors.Hand
    End Sub

    Private Sub picLogoPrem_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogoPrem.MouseHover
        picLogoPrem.Cursor = Cursors.Hand
    End Sub

    Private Sub picLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogo.Click
        Process.Start("http://www.vendor.example")
    End Sub

    Private Sub picLogoPrem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogoPrem.Click
        Process.Start("http://www.vendor.example")
    End Sub

#End Region

#Region " Fahrzeug geändert / Neues Fzg."

    ''' <summary>
    ''' Saves the previous vehicle's data, finds the new vehicle's ID by its displayed name, and
    ''' reloads. The first vehicle with a matching name wins, so duplicate names all map to the
    ''' first one's ID. If no name matches, DefFzgID keeps its old value.
    ''' </summary>
    Private Sub cmbFahrzeuge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFahrzeuge.SelectedIndexChanged


        'Aktuelle Inhalte in Dateien speichern
        Write_Kosten()
        Write_Fahrtenbuch()
        Write_JahresUebersGesamt()
        Write_Jahresverbrauch()

        'Jahresübersicht Summen auf Null setzen
        For i As Integer = 0 To 11
            JahresUebersicht(i).SummeTanken = 0
            JahresUebersicht(i).SummeService = 0
            JahresUebersicht(i).SummeFixKosten = 0
            JahresUebersicht(i).SummeSonstiges = 0
        Next

        'neue Fzg-ID holen
        If Not IsNothing(Fahrzeuge) Then
            For i As Integer = 0 To UBound(Fahrzeuge)
                If Fahrzeuge(i).Name = cmbFahrzeuge.SelectedItem Then
                    Optionen.DefFzgID = Fahrzeuge(i).ID
                    Exit For
                End If
            Next
        End If

        Read_Kosten()
        Read_Fahrtenbuch()
        Read_JahresUebersGesamt()
        Read_JahresVerbrauch()

        Uebersichten_Aktualisieren()
        Update_TabelleAnzeige()
    End Sub

    ''' <summary>
    ''' Runs the same save, dialog and reload sequence as mnuOptionen_Click; the rebuilt vehicle
    ''' list then shows whatever the dialog added.
    ''' </summary>
    Private Sub cmdNeuesFzg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNeuesFzg.Click
        Write_Kosten()
        Write_JahresUebersGesamt()
        Write_Jahresverbrauch()
        Write_Fahrtenbuch()

        'Jahresübersicht Summen auf Null setzen
        For i As Integer = 0 To 11
            JahresUebersicht(i).SummeTanken = 0
            JahresUebersicht(i).SummeService = 0
            JahresUebersicht(i).SummeFixKosten = 0
            JahresUebersicht(i).SummeSonstiges = 0
        Next

        Call New frmOptionen().ShowDialog()

        Read_Kosten()
        Read_JahresUebersGesamt()
        Read_JahresVerbrauch()
        Read_Fahrtenbuch()
        Show_Fzg_List_Haupt()
        Sprache_Einstellen_Haupt()
        Show_Waehr_Haupt()

        Del_AlteDaten("Costs")
        Del_AlteDaten("DriverLog")
        LoeschenFzgID = Nothing

        Update_TabelleAnzeige()
        If BemerkungenLoeschen Then
            Bemerkungen.Service = Nothing
            Bemerkungen.FixeKosten = Nothing
            Bemerkungen.Sonstiges = Nothing

            BemerkungenLoeschen = False
        End If
        Uebersichten_Aktualisieren()
    End Sub
#End Region

#Region " DeSelektion frmHaupt"

    ''' <summary>
    ''' Clicking the form or the input group clears the grid selection and drops any pending
    ''' SelZeilen, so CurrentCellChanged will not restore it.
    ''' </summary>
    Private Sub frmHaupt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Deselektiere_Kosten()
        SelZeilen = Nothing
    End Sub

    Private Sub grpNeuerEintrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpNeuerEintrag.Click
        Deselektiere_Kosten()
        SelZeilen = Nothing
    End Sub

#End Region

#Region " Kosten hinzufügen"

    ''' <summary>
    ''' Fuel shows the odometer and quantity fields. Every other category hides them and moves the
    ''' remarks label and box into the odometer position, with the box set to a height of 64.
    ''' </summary>
    Private Sub cmbKostenarten_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKostenarten.SelectedIndexChanged
        ' Compares against the first entry of both category lists, so the fuel layout appears in
        ' either language.
        If cmbKostenarten.Text = Kostenarten_De(0) Or cmbKostenarten.Text = Kostenarten_Eng(0) Then 'Tanken/Fuel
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

    ''' <summary>
    ''' Text and caret position are passed to Kontr_TextBox_Integer and then written back. Restoring
    ''' SelectionStart matters because assigning Text would otherwise put the caret at the start.
    ''' </summary>
    Private Sub txtKmStand_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKmStand.TextChanged
        Dim SelStart As Integer = txtKmStand.SelectionStart
        Dim TBInhalt As String = txtKmStand.Text

        Kontr_TextBox_Integer(TBInhalt, SelStart)

        txtKmStand.Text = TBInhalt
        txtKmStand.SelectionStart = SelStart
    End Sub

    ''' <summary>
    ''' Same pattern as txtKmStand_TextChanged, using Kontr_TextBox_Zahl for the amount.
    ''' </summary>
    Private Sub txtBetrag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBetrag.TextChanged
        Dim SelStart As Integer = txtBetrag.SelectionStart
        Dim TBInhalt As String = txtBetrag.Text

        Kontr_TextBox_Zahl(TBInhalt, SelStart)

        txtBetrag.Text = TBInhalt
        txtBetrag.SelectionStart = SelStart
    End Sub

    ''' <summary>
    ''' Same pattern for the fuel quantity, also with Kontr_TextBox_Zahl.
    ''' </summary>
    Private Sub txtKraftstMenge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKraftstMenge.TextChanged
        Dim SelStart As Integer = txtKraftstMenge.SelectionStart
        Dim TBInhalt As String = txtKraftstMenge.Text

        Kontr_TextBox_Zahl(TBInhalt, SelStart)

        txtKraftstMenge.Text = TBInhalt
        txtKraftstMenge.SelectionStart = SelStart
    End Sub


    ''' <summary>
    ''' An empty amount makes the click do nothing. Without a vehicle (DefFzgID -1) a message
    ''' appears and nothing is added. CType to Single throws on text that is not a number.
    ''' </summary>
    Private Sub cmdHinzufuegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHinzufuegen.Click
        If txtBetrag.Text <> "" Then
            If Optionen.DefFzgID = -1 Then
                Select Case Optionen.Sprache
                    Case "Deutsch"
                        MsgBox("Bitte wählen Sie ein Fahrzeug für diese Eingabe aus!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("Please select a vehicle for this entry!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Bitte wählen Sie ein Fahrzeug für diese Eingabe aus!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
                Exit Sub
            End If

            'neue Zeile anlegen
            Dim neueZeile As DataRow
            ' TabelleKosten column layout used throughout this form: 0 category, 1 date, 2
            ' odometer reading for fuel or remark otherwise, 3 fuel quantity for fuel or "#"
            ' otherwise, 4 amount, 5 currency name.
            neueZeile = TabelleKosten.NewRow()

            'Zeile füllen
            neueZeile(0) = cmbKostenarten.Text
            neueZeile(1) = Datum.Date

            If cmbKostenarten.Text = "Tanken" Or cmbKostenarten.Text = "Fuel" Then
                neueZeile(2) = txtKmStand.Text
                neueZeile(3) = txtKraftstMenge.Text
            Else
                neueZeile(2) = txtBemerkungen.Text
                neueZeile(3) = "#"
            End If

            ' The amount is stored as text with two decimals, for example 12.5 becomes "12.50"
            ' with the current culture's separator. The currency is always the default currency at
            ' entry time.
            neueZeile(4) = Format(CType(txtBetrag.Text, Single), "0.00")
            neueZeile(5) = Optionen.StdWaehrung.Name

            'Zeile einfügen
            'ACHTUNG: Jede Tankungsauflistung wird nach NACH dem kleinsten (also auch neu 
            ' hinzugefügten) Tankungsbetrag eingeordnet (des es aber die kilometerstandsmäßig richtige Platzierung 
            'der Datensätze erlaubt). Wird also ein Eintrag erzeugt, der innnerhalb des selben Zeitraums einen 
            'höheren Wert enthält als nach bereits erfasste Tankungen, so wird die ENTSPRECHENDE 
            'TANKUNG NACH DEM KLEINSTEN BETRAG EINGEORDNET.
            If TabelleKosten.Rows.Count > 0 And _
                (cmbKostenarten.Text = "Tanken" Or cmbKostenarten.Text = "Fuel") _
                And neueZeile(2) <> "" Then
                ' A fuel row with a reading goes in front of the first stored fuel row whose
                ' column 2 reading is larger; stored fuel rows with an empty reading are skipped
                ' in the search. For example, with readings 1000 and 1500 stored, 1200 goes in
                ' front of 1500, while 1600 finds no larger reading and is appended. CSng needs
                ' numeric readings in both rows.
                Dim t As Integer
                Dim tInsertZeile As Integer = -1
                For t = 0 To TabelleKosten.Rows.Count - 1
                    If TabelleKosten.Rows(t)(0) = "Tanken" Or TabelleKosten.Rows(t)(0) = "Fuel" Then
                        If TabelleKosten.Rows(t)(2) <> "" Then
                            If CSng(neueZeile(2)) < CSng(TabelleKosten.Rows(t)(2)) Then
                                tInsertZeile = t
                                Exit For
                            End If
                        End If
                    End If
                Next

                If tInsertZeile > -1 Then
                    TabelleKosten.Rows.InsertAt(neueZeile, tInsertZeile)
                Else
                    TabelleKosten.Rows.Add(neueZeile)
                End If
            Else
                TabelleKosten.Rows.Add(neueZeile)
            End If
            ' The display is rebuilt at once; this also resets the subtotal and disables Remove
            ' and Change.
            Update_TabelleAnzeige()

            'Kilometerstand in Fahrzeugdatei speichern
            If txtKmStand.Text <> "" Then
                If Not IsNothing(Fahrzeuge) Then
                    Dim i As Integer
                    For i = 0 To UBound(Fahrzeuge)
                        If Fahrzeuge(i).ID = Optionen.DefFzgID Then
                            Fahrzeuge(i).KmStand = CInt(txtKmStand.Text)
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Bemerkung_Speichern reads cmbKostenarten and txtBemerkungen, so it must run before
            ' the boxes are cleared below.
            Bemerkung_Speichern()

            txtKmStand.Text = ""
            txtKraftstMenge.Text = ""
            txtBemerkungen.Text = ""
            txtBetrag.Text = ""

            cmbKostenarten.Focus()

            ' Turns remark completion back on for the next entry, then refreshes the overviews
            ' with the new cost.
            BemZeigenAbbr = False
            Uebersichten_Aktualisieren()
        End If
    End Sub

#End Region

#Region " Buttons und Eingabe in Kosten"

    ''' <summary>
    ''' Copies the selected display rows before asking for confirmation, because
    ''' Update_TabelleAnzeige at the end replaces TabelleKostenAnzeige. Matching rows are then
    ''' removed from TabelleKosten.
    ''' </summary>
    Private Sub cmdEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEntfernen.Click
        Dim i As Integer
        Dim j As Integer
        Dim AbfrageStr As String
        Dim LoeschenZeile() As System.Data.DataRow = Nothing

        ' grdKosten(i, c) reads row i as the grid shows it through the sorted view, and IsSelected
        ' uses the same row numbers, so the copied values belong to the selected rows.
        For i = 0 To TabelleKostenAnzeige.Rows.Count - 1
            If grdKosten.IsSelected(i) Then
                If IsNothing(LoeschenZeile) Then
                    ReDim LoeschenZeile(0)
                Else
                    ReDim Preserve LoeschenZeile(UBound(LoeschenZeile) + 1)
                End If

                LoeschenZeile(UBound(LoeschenZeile)) = TabelleKostenAnzeige.NewRow()

                LoeschenZeile(UBound(LoeschenZeile))(0) = grdKosten(i, 0)
                LoeschenZeile(UBound(LoeschenZeile))(1) = grdKosten(i, 1)
                LoeschenZeile(UBound(LoeschenZeile))(2) = grdKosten(i, 2)
                LoeschenZeile(UBound(LoeschenZeile))(3) = grdKosten(i, 3)
                LoeschenZeile(UBound(LoeschenZeile))(4) = grdKosten(i, 4)
            End If
        Next

        If Not IsNothing(LoeschenZeile) Then 'irgendwas oben angekreuzt
            'falls nicht doch Nein gewählt: Abfrage ob Daten wirklich gelöscht werden sollen
            Select Case Optionen.Sprache
                Case "Deutsch"
                    AbfrageStr = "Möchten Sie die selektierten Daten wirklich löschen?"
                Case "English"
                    AbfrageStr = "Do you really want to delete the selected items?"
                Case Else
                    AbfrageStr = "Möchten Sie die selektierten Daten wirklich löschen?"
            End Select
            ' "No" unselects all rows and leaves the data unchanged.
            If MsgBox(AbfrageStr, MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.No Then
                For i = 0 To TabelleKostenAnzeige.Rows.Count - 1
                    grdKosten.UnSelect(i)
                Next
                Exit Sub
            End If

            For i = 0 To UBound(LoeschenZeile)
                For j = 0 To TabelleKosten.Rows.Count - 1
                    ' A display row matches on category, date, amount and currency; display
                    ' columns 3 and 4 hold TabelleKosten columns 4 and 5. The remark column is not
                    ' compared. Only the first match is removed, so each selected display row
                    ' removes one stored row, even among identical-looking entries.
                    If LoeschenZeile(i)(0) = TabelleKosten.Rows(j)(0) And _
                       LoeschenZeile(i)(1) = TabelleKosten.Rows(j)(1) And _
                       LoeschenZeile(i)(3) = TabelleKosten.Rows(j)(4) And _
                       LoeschenZeile(i)(4) = TabelleKosten.Rows(j)(5) Then
                        TabelleKosten.Rows.Remove(TabelleKosten.Rows(j))
                        Exit For
                    End If
                Next
            Next
        End If
        ' Runs even when nothing was selected, so Remove with no selection still refreshes grid
        ' and overviews.
        Update_TabelleAnzeige()
        Uebersichten_Aktualisieren()
    End Sub

    ''' <summary>
    ''' The edit dialog opens only when Erm_SelZeile_Grd reports a selected row rather than -1; this
    ''' method passes no row index to the dialog.
    ''' </summary>
    Private Sub cmdAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAendern.Click
        Dim SelZeile As Integer = -1
        Dim FrmAendern As New frmEintragAendern

        If TabelleKosten.Rows.Count > 0 Then
            SelZeile = Erm_SelZeile_Grd(grdKosten, TabelleKosten)
            If SelZeile > -1 Then
                FrmAendern.ShowDialog()
                Update_TabelleAnzeige()
                Uebersichten_Aktualisieren()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click toggles the clicked row within a multi-selection. Rows already selected are recorded
    ''' in SelZeilen, except the clicked one, and the clicked row is added only if it was not
    ''' selected. For example, with rows 1 and 3 selected, clicking 5 records 1, 3, 5, while
    ''' clicking 3 records only 1.
    ''' </summary>
    Private Sub grdKosten_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdKosten.MouseDown
        Dim SelZeile As Integer
        Dim ownSelected As Boolean = False

        ' HitTest gives row -1 for points outside data rows, such as headers or empty space; then
        ' nothing is recorded.
        SelZeile = grdKosten.HitTest(e.X, e.Y).Row
        SelZeilen = Nothing

        'falls mehrere Zeilen selektiert: merken
        If e.Button = System.Windows.Forms.MouseButtons.Left And SelZeile > -1 Then
            If TabelleKostenAnzeige.Rows.Count > 0 Then
                For i As Integer = 0 To TabelleKostenAnzeige.Rows.Count - 1
                    If grdKosten.IsSelected(i) Then
                        If SelZeile = i Then
                            ownSelected = True
                        Else
                            If IsNothing(SelZeilen) Then
                                ReDim SelZeilen(0)
                                SelZeilen(0) = i
                            Else
                                ReDim Preserve SelZeilen(UBound(SelZeilen) + 1)
                                SelZeilen(UBound(SelZeilen)) = i
                            End If
                        End If
                    End If
                Next

                If Not ownSelected And SelZeile > -1 Then
                    If IsNothing(SelZeilen) Then 'nur eine Zeile angeklickt
                        ReDim SelZeilen(0)
                        SelZeilen(0) = SelZeile
                    Else 'mehrere Zeilen angeklickt
                        ReDim Preserve SelZeilen(UBound(SelZeilen) + 1)
                        SelZeilen(UBound(SelZeilen)) = SelZeile
                    End If
                End If
            End If
        End If

        ' Runs for every button and position, so a right click or a click outside the rows clears
        ' the selection with nothing to restore.
        Deselektiere_Kosten()
    End Sub

    ''' <summary>
    ''' Selects again the rows recorded by MouseDown and makes the last of them the current cell. It
    ''' then shows the subtotal of the selection and enables Remove and Change.
    ''' </summary>
    Private Sub grdKosten_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdKosten.CurrentCellChanged
        Dim i As Integer
        Dim ZwischenSumme As Single

        If Not IsNothing(SelZeilen) Then
            For i = 0 To UBound(SelZeilen)
                ' Recorded indexes past the end of the display table are skipped.
                If TabelleKostenAnzeige.Rows.Count - 1 >= SelZeilen(i) Then
                    grdKosten.Select(SelZeilen(i))
                End If
            Next

            If TabelleKosten.Rows.Count > 0 Then
                grdKosten.CurrentCell = New DataGridCell(SelZeilen(UBound(SelZeilen)), 0)
            End If
            SelZeilen = Nothing
        End If

        ' ZwischenSumme returns its result through the second argument; -1 or less is shown as
        ' "Fehler".
        mdlBerechnungen.ZwischenSumme(grdKosten, ZwischenSumme)
        If ZwischenSumme > -1 Then
            lblZwischenSummeBetrag.Text = Format(ZwischenSumme, "0.00")
        Else
            lblZwischenSummeBetrag.Text = "Fehler"
        End If
        cmdEntfernen.Enabled = True
        cmdAendern.Enabled = True
    End Sub

#End Region

#Region " Tastatureingaben"

    ''' <summary>
    ''' Enter moves focus from odometer to quantity to amount, and Enter in the amount box triggers
    ''' Add, giving an entry flow by keyboard alone.
    ''' </summary>
    Private Sub txtKmStand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKmStand.KeyPress
        If e.KeyChar = Chr(13) Then txtKraftstMenge.Focus()
    End Sub

    Private Sub txtKraftstMenge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKraftstMenge.KeyPress
        If e.KeyChar = Chr(13) Then txtBetrag.Focus()
    End Sub

    Private Sub txtBemerkungen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBemerkungen.KeyPress
        ' Chr(8) is Backspace; it turns completion off, so deleting a suggested tail does not
        ' bring it straight back.
        If e.KeyChar = Chr(8) Then BemZeigenAbbr = True

    End Sub

    ''' <summary>
    ''' Completion runs on KeyUp, after the text has changed, and only with non-empty text and with
    ''' storing remarks enabled in the options.
    ''' </summary>
    Private Sub txtBemerkungen_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBemerkungen.KeyUp
        If txtBemerkungen.Text <> "" And Optionen.BemSpeichern Then
            Bemerkung_Vorschlagen(txtBemerkungen)
        End If
    End Sub

    Private Sub txtBetrag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBetrag.KeyPress
        If e.KeyChar = Chr(13) Then cmdHinzufuegen_Click(sender, e)
    End Sub

#End Region

#Region " Funktionen frmHaupt (weniger Sub / Private)"

    ''' <summary>
    ''' Rebuilds the vehicle list and selects the entry whose ID equals DefFzgID, which raises
    ''' cmbFahrzeuge_SelectedIndexChanged. With no vehicles or no matching ID, the box stays empty.
    ''' </summary>
    Private Sub Show_Fzg_List_Haupt()
        Dim index As Integer

        cmbFahrzeuge.Items.Clear()
        cmbFahrzeuge.Text = ""

        If Not IsNothing(Fahrzeuge) Then
            For index = 0 To UBound(Fahrzeuge)
                cmbFahrzeuge.Items.Add(Fahrzeuge(index).Name)
            Next

            For index = 0 To UBound(Fahrzeuge)
                If Fahrzeuge(index).ID = Optionen.DefFzgID Then
                    cmbFahrzeuge.SelectedItem = Fahrzeuge(index).Name
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' All three currency labels show the default currency name.
    ''' </summary>
    Private Sub Show_Waehr_Haupt()
        lblZwischenSummeWaehr.Text = Optionen.StdWaehrung.Name
        lblSummeWaehr.Text = Optionen.StdWaehrung.Name
        lblBetragWaehr.Text = Optionen.StdWaehrung.Name
    End Sub

    ''' <summary>
    ''' Only German and English are known. Any other value of Optionen.Sprache is set to German, and
    ''' the method calls itself once, which then takes the German branch.
    ''' </summary>
    Private Sub Sprache_Einstellen_Haupt()
        Select Case Optionen.Sprache
            Case "Deutsch"
                'Menü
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

                'Form
                lblDatum.Text = "Datum"
                lblFahrzeug.Text = "Fahrzeug"
                cmdNeuesFzg.Text = "Neues Fzg..."

                lblKostenart.Text = "Kostenart"
                ' The category list is refilled in the current language and preselects its first
                ' entry, the fuel category.
                cmbKostenarten.Items.Clear()
                For i As Integer = 0 To UBound(Kostenarten_De)
                    cmbKostenarten.Items.Add(Kostenarten_De(i))
                Next
                cmbKostenarten.Text = Kostenarten_De(0)
                lblKmStand.Text = "km Stand"
                lblKraftstMenge.Text = "Menge [l]"
                lblBemerkungen.Text = "Bemerkungen"
                lblBetrag.Text = "Betrag"
                cmdHinzufuegen.Text = "Hinzufügen"
                cmdEntfernen.Text = "Entfernen"
                cmdAendern.Text = "Ändern"


                lblZwischensumme.Text = "Zwischensumme:"
                lblSumme.Text = "Summe:"
            Case "English"
                'Menü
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

                'Form
                lblDatum.Text = "Date"
                lblFahrzeug.Text = "Vehicle"
                cmdNeuesFzg.Text = "New Vehicle..."

                lblKostenart.Text = "Categorie"
                cmbKostenarten.Items.Clear()
                For i As Integer = 0 To UBound(Kostenarten_Eng)
                    cmbKostenarten.Items.Add(Kostenarten_Eng(i))
                Next
                cmbKostenarten.Text = Kostenarten_Eng(0)
                lblKmStand.Text = "Mileage"
                lblKraftstMenge.Text = "Amount [l]"
                lblBemerkungen.Text = "Remarks"
                lblBetrag.Text = "Price"
                cmdHinzufuegen.Text = "Add"
                cmdEntfernen.Text = "Remove"
                cmdAendern.Text = "Change"

                lblZwischensumme.Text = "Subtotal"
                lblSumme.Text = "Total:"
            Case Else
                Optionen.Sprache = "Deutsch"
                Sprache_Einstellen_Haupt()
        End Select
    End Sub

    ''' <summary>
    ''' Builds a fresh TabelleKostenAnzeige each time. Its column names, in the current language,
    ''' must equal the grid column styles' MappingName, since the grid binds columns by name. It
    ''' then copies every TabelleKosten row, sorts by category and updates the total.
    ''' </summary>
    Private Sub Update_TabelleAnzeige()
        Dim i As Integer
        Dim FensterInhalt As DataRow
        Dim Summe As Single

        ' The new table and view replace the old ones, so any selection or row index from before
        ' this call no longer applies.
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

        'Liste mit Inhalten füllen
        If TabelleKosten.Rows.Count > 0 Then
            For i = 0 To TabelleKosten.Rows.Count - 1
                'neue Zeile anlegen und füllen
                FensterInhalt = TabelleKostenAnzeige.NewRow()

                FensterInhalt(0) = TabelleKosten.Rows(i)(0)
                FensterInhalt(1) = TabelleKosten.Rows(i)(1)
                'Falls "Tanken" und Tankmenge oder Kilometerstand nicht leer ist -> einfügen
                If FensterInhalt(0) = "Tanken" Or FensterInhalt(0) = "Fuel" Then
                    ' Fuel rows show odometer and quantity together. For example, "1200" and "45"
                    ' give "1200 km (45 l)", "1200" alone gives "1200 km", "45" alone gives "45
                    ' l", and neither gives an empty cell.
                    If TabelleKosten.Rows(i)(2) <> "" And TabelleKosten.Rows(i)(3) <> "" Then
                        FensterInhalt(2) = TabelleKosten.Rows(i)(2) & " km (" & TabelleKosten.Rows(i)(3) & " l)"
                    ElseIf TabelleKosten.Rows(i)(2) <> "" And TabelleKosten.Rows(i)(3) = "" Then
                        FensterInhalt(2) = TabelleKosten.Rows(i)(2) & " km"
                    ElseIf TabelleKosten.Rows(i)(2) = "" And TabelleKosten.Rows(i)(3) <> "" Then
                        FensterInhalt(2) = TabelleKosten.Rows(i)(3) & " l"
                    Else
                        FensterInhalt(2) = ""
                    End If
                Else
                    ' For other categories the remark is copied as it stands; the "#" in column 3
                    ' is never shown.
                    FensterInhalt(2) = TabelleKosten.Rows(i)(2)
                End If
                FensterInhalt(3) = TabelleKosten.Rows(i)(4)
                FensterInhalt(4) = TabelleKosten.Rows(i)(5)

                'Zeile einfügen
                TabelleKostenAnzeige.Rows.Add(FensterInhalt)
            Next
        End If

        grdKosten.DataSource = ViewTabelleKostenAnzeige
        Select Case Optionen.Sprache
            Case "Deutsch"
                ' Sorts on the category column, whose name differs per language.
                ViewTabelleKostenAnzeige.Sort = "Kostenart"
            Case "English"
                ViewTabelleKostenAnzeige.Sort = "Categorie"
            Case Else
                ViewTabelleKostenAnzeige.Sort = "Kostenart"
        End Select

        lblZwischenSummeBetrag.Text = "0.00"
        ' GesamtSumme returns its result from TabelleKosten in Summe; -1 or less is shown as
        ' "Fehler".
        GesamtSumme(TabelleKosten, Summe)

        If Summe > -1 Then
            lblSummeBetrag.Text = Format(Summe, "0.00")
        Else
            lblSummeBetrag.Text = "Fehler"
        End If
        grdKosten.Refresh()

        ' Remove and Change stay off until grdKosten_CurrentCellChanged enables them.
        cmdEntfernen.Enabled = False
        cmdAendern.Enabled = False
    End Sub

    ''' <summary>
    ''' Appends the current remark to the list of its category, matched by the category text of the
    ''' current language; fuel keeps no remarks. Nothing checks for duplicates or empty text, so
    ''' each added entry grows its list by one. An unknown category or language stores nothing.
    ''' </summary>
    Public Overloads Sub Bemerkung_Speichern()
        Select Case Optionen.Sprache
            Case "Deutsch"
                Select Case cmbKostenarten.Text
                    Case "Tanken"
                        'Case "Tanken": wird nicht benötigt
                    Case "Service"
                        ' ReDim Preserve grows the list by one element; a list that is still
                        ' Nothing starts with a single element.
                        If Not IsNothing(Bemerkungen.Service) Then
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
                        'Case "Fuel": wird nicht benötigt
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

    ''' <summary>
    ''' Offers the first stored remark of the selected category that begins with the typed text and
    ''' is not equal to it. The remark goes into the box with the added tail selected, so further
    ''' typing replaces it. For example, "Öl" typed with "Ölwechsel" stored gives "Ölwechsel" with
    ''' selection start 2 and length 7. Categories are chosen by SelectedIndex 1 to 3; index 0,
    ''' fuel, gets no suggestions.
    ''' </summary>
    Private Overloads Sub Bemerkung_Vorschlagen(ByRef txtText As TextBox)
        Dim altText As String
        Dim i As Integer

        altText = txtText.Text
        Select Case cmbKostenarten.SelectedIndex
            Case 0 'Tankung
            Case 1 'Service
                If Not BemZeigenAbbr Then
                    With Bemerkungen
                        If Not IsNothing(.Service) Then
                            For i = 0 To UBound(.Service)
                                ' Mid(s, 1, n) takes the first n characters, so this is a prefix
                                ' test; an exact match is excluded, so a fully typed remark is
                                ' left alone.
                                If txtText.Text = Mid(.Service(i), 1, Len(txtText.Text)) And _
                                   txtText.Text <> Bemerkungen.Service(i) Then
                                    txtText.Text = .Service(i)
                                    txtText.SelectionStart = Len(altText)
                                    txtText.SelectionLength = Len(txtText.Text) - txtText.SelectionStart

                                    Exit Sub
                                End If
                            Next
                        End If
                    End With
                End If
            Case 2 'Fixe Kosten
                If Not BemZeigenAbbr Then
                    With Bemerkungen
                        If Not IsNothing(.FixeKosten) Then
                            For i = 0 To UBound(.FixeKosten)
                                If txtText.Text = Mid(.FixeKosten(i), 1, Len(txtText.Text)) And _
                                   txtText.Text <> Bemerkungen.FixeKosten(i) Then
                                    txtText.Text = .FixeKosten(i)
                                    txtText.SelectionStart = Len(altText)
                                    txtText.SelectionLength = Len(txtText.Text) - txtText.SelectionStart

                                    Exit Sub
                                End If
                            Next
                        End If
                    End With
                End If
            Case 3 'Sonstiges
                If Not BemZeigenAbbr Then
                    With Bemerkungen
                        If Not IsNothing(.Sonstiges) Then
                            For i = 0 To UBound(.Sonstiges)
                                If txtText.Text = Mid(.Sonstiges(i), 1, Len(txtText.Text)) And _
                                   txtText.Text <> Bemerkungen.Sonstiges(i) Then
                                    txtText.Text = .Sonstiges(i)
                                    txtText.SelectionStart = Len(altText)
                                    txtText.SelectionLength = Len(txtText.Text) - txtText.SelectionStart

                                    Exit Sub
                                End If
                            Next
                        End If
                    End With
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Unselects every display row, resets the subtotal to zero and disables Remove and Change;
    ''' called by clicks outside the grid and on each grid mouse down.
    ''' </summary>
    Private Sub Deselektiere_Kosten()
        Dim index As Integer


        If TabelleKostenAnzeige.Rows.Count > 0 Then
            For index = 0 To TabelleKostenAnzeige.Rows.Count - 1
                grdKosten.UnSelect(index)
            Next
        End If
        lblZwischenSummeBetrag.Text = "0.00"
        cmdEntfernen.Enabled = False
        cmdAendern.Enabled = False
    End Sub

#End Region

End Class
