Partial Public Class frmOptFzgBearb
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu
    End Sub

    Private Sub frmOptFzgBearb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim YearLoop As Integer
        Dim iListFzgBearb As Integer

        'Sprache einstellen
        Call Sprache_Einstellen_OptFzgBearb()

        'Diese Prozedur lädt die Items der ComboBox-Baujahr
        For YearLoop = Today.Year To Today.Year - 15 Step -1
            cmbFzgBearbBaujahr.Items.Add(YearLoop)
        Next YearLoop


        'Hier werden die gespeicherten Daten eines Fahrzeuges in die Text- 
        'Boxen, CheckBoxen und ComboBoxen des Bearbeitungsfensters geschrieben
        iListFzgBearb = FormOptionen.lstFzg.SelectedIndex

        ' A vehicle must be selected in FormOptionen.lstFzg. A SelectedIndex of -1 would not index
        ' TempFahrzeuge.
        txtFzgBearbName.Text = TempFahrzeuge(iListFzgBearb).Name

        ' Any value other than exactly "Benzin" is shown as Diesel.
        If TempFahrzeuge(iListFzgBearb).Kraftstoff = "Benzin" Then
            rdbFzgBearbBenzin.Checked = True
        Else
            rdbFzgBearbDiesel.Checked = True
        End If

        txtFzgBearbKmStand.Text = CStr(TempFahrzeuge(iListFzgBearb).KmStand)

        ' Assigning Text raises TextChanged, so the loaded year already runs through
        ' Kontr_TextBox_Jahr. The combo stays editable, so a year outside the listed range is
        ' still shown.
        cmbFzgBearbBaujahr.Text = CStr(TempFahrzeuge(iListFzgBearb).Baujahr)
    End Sub


    Private Sub cmdFzgBearbAbbrechen_Click(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles cmdFzgBearbAbbrechen.Click
        'Fenster schließen.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written back unless name, mileage and year are all filled in. Otherwise a message
    ''' is shown and the form stays open.
    ''' </summary>
    Private Sub cmdFzgBearbOK_Click(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles cmdFzgBearbOK.Click
        Dim iListFzgBearb As Integer

        'Alle Felder mit Formateingaben, wie z. B. Nummern, Datumseinträge 
        'etc. müssen mit If...Then Anweisungen auf richtige Eingaben abgeprüft 
        'werden.  

        iListFzgBearb = FormOptionen.lstFzg.SelectedIndex
        'Wenn Eingabezwang besteht, Werte vergeben, wenn nicht auch noch 
        'abfragen, ob überhaupt etwas eingetragen wurde.  
        If txtFzgBearbName.Text <> "" And txtFzgBearbKmStand.Text <> "" And _
cmbFzgBearbBaujahr.Text <> "" Then

            'Hier werden die Daten eines Fahrzeuges ggf. bearbeitet

            TempFahrzeuge(iListFzgBearb).Name = txtFzgBearbName.Text

            If rdbFzgBearbBenzin.Checked = True Then
                ' The stored value stays German whatever language the labels use.
                TempFahrzeuge(iListFzgBearb).Kraftstoff = "Benzin"
            Else
                TempFahrzeuge(iListFzgBearb).Kraftstoff = "Diesel"
            End If

            TempFahrzeuge(iListFzgBearb).KmStand = CInt(txtFzgBearbKmStand.Text)
            TempFahrzeuge(iListFzgBearb).Baujahr = CInt(cmbFzgBearbBaujahr.Text)

            'Fenster schließen.
            Me.Close()
        Else
            'OK-Button verweigern und Eingabe unvollständig 
            'Meldung ausgeben.
            MsgBox("Ihre Eingabe ist unvollständig. Bitte beachten Sie, dass " & _
            "alle Felder ausgefüllt sein müssen.", _
            MsgBoxStyle.OKOnly, "KfzManager 1.0")

        End If
    End Sub


    Private Sub txtFzgBearbKmStand_TextChanged(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles txtFzgBearbKmStand.TextChanged

        Dim iKmStandPosition As Integer
        Dim sKmStand As String

        ' Read the caret before the check, because the check may move it through the ByRef
        ' argument.
        iKmStandPosition = txtFzgBearbKmStand.SelectionStart

        sKmStand = txtFzgBearbKmStand.Text

        'Anruf der Prozedur Kontr_TextBox_Integer() aus mdlKontrollFunktionen.vb
        'Hier wird Bezug auf Variablen genommen die ByRef (referenziert) 
        'übergeben wurden
        Call Kontr_TextBox_Integer(sKmStand, iKmStandPosition)

        ' Assigning Text moves the caret to the start, so the saved position is written back
        ' afterwards. Swapping these two steps would leave the caret at 0 after every keystroke.
        txtFzgBearbKmStand.Text = sKmStand

        txtFzgBearbKmStand.SelectionStart = iKmStandPosition
    End Sub


    Private Sub cmbFzgBearbBaujahr_TextChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmbFzgBearbBaujahr.TextChanged

        Dim iBaujahrPosition As Integer
        Dim sBaujahr As String

        iBaujahrPosition = cmbFzgBearbBaujahr.SelectionStart

        sBaujahr = cmbFzgBearbBaujahr.Text

        'Anruf der Prozedur Kontr_TextBox_Jahr() aus mdlKontrollFunktionen.vb
        'Hier wird Bezug auf Variablen genommen die ByRef (referenziert) 
        'übergeben wurden
        Call Kontr_TextBox_Jahr(sBaujahr, iBaujahrPosition)

        ' Same order as in the mileage box: Text first, then restore the caret.
        cmbFzgBearbBaujahr.Text = sBaujahr

        cmbFzgBearbBaujahr.SelectionStart = iBaujahrPosition
    End Sub

    Private Sub txtFzgBearbName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFzgBearbName.KeyPress

        If e.KeyChar = Chr(13) Then
            txtFzgBearbKmStand.Focus()
        End If
    End Sub

    Private Sub txtFzgBearbKmStand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFzgBearbKmStand.KeyPress

        If e.KeyChar = Chr(13) Then
            cmbFzgBearbBaujahr.Focus()
        End If
    End Sub

    Private Sub cmbFzgBearbBaujahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbFzgBearbBaujahr.KeyPress

        If e.KeyChar = Chr(13) Then
            ' Enter in the year box acts like OK, including the completeness check.
            cmdFzgBearbOK_Click(sender, e)
        End If
    End Sub

    Private Sub Sprache_Einstellen_OptFzgBearb()
        Select Case Optionen.Sprache
            Case "Deutsch"
                lblFzgBearbName.Text = "Name"
                lblFzgBearbKraftstoff.Text = "Kraftstoff"
                lblFzgBearbKmStand.Text = "km Stand"
                lblFzgBearbBaujahr.Text = "Baujahr"

                rdbFzgBearbBenzin.Text = "Benzin"
                rdbFzgBearbDiesel.Text = "Diesel"

                cmdFzgBearbAbbrechen.Text = "Abbrechen"
                cmdFzgBearbOK.Text = "OK"

            Case "English"
                lblFzgBearbName.Text = "Name"
                lblFzgBearbKraftstoff.Text = "Fuel"
                lblFzgBearbKmStand.Text = "Mileage"
                lblFzgBearbBaujahr.Text = "Year of construction"

                rdbFzgBearbBenzin.Text = "Gasoline"
                rdbFzgBearbDiesel.Text = "Diesel"

                cmdFzgBearbAbbrechen.Text = "Cancel"
                cmdFzgBearbOK.Text = "OK"

            ' Any other language keeps the German texts from the designer.
            Case Else

        End Select
    End Sub

End Class
