Public Class frmWaehrRechner
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub frmWaehrRechner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Sprache_Einstellen_WaehrRechner()

        ' Both lists keep the order of Waehrung(), so SelectedIndex is the index into it.
        For i = 0 To UBound(Waehrung)
            cmbVon.Items.Add(Waehrung(i).Name)
            cmbNach.Items.Add(Waehrung(i).Name)
        Next i

        cmbVon.SelectedIndex = 0
        cmbNach.SelectedIndex = cmbNach.Items.IndexOf(Optionen.StdWaehrung.Name)
    End Sub

    Private Sub txtBetrag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBetrag.TextChanged

        Dim s As Integer = txtBetrag.SelectionStart
        Dim c As String = txtBetrag.Text

        Call Kontr_TextBox_Zahl(c, s)

        txtBetrag.Text = c
        txtBetrag.SelectionStart = s

    End Sub

    ''' <summary>
    ''' Faktor turns an amount of a currency into the base currency, as in Berechne_Summe, so the
    ''' amount is multiplied by the from-factor and divided by the to-factor.
    ''' </summary>
    Private Sub cmdUmrechnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUmrechnen.Click
        If IsNumeric(txtBetrag.Text) Then
            lblErgebnisWert.Text = Format(CDbl(txtBetrag.Text) * Waehrung(cmbVon.SelectedIndex).Faktor / Waehrung(cmbNach.SelectedIndex).Faktor, "0.00")
        End If
    End Sub

    Private Sub Sprache_Einstellen_WaehrRechner()
        Select Case Optionen.Sprache
            Case "English"
                Me.Text = "Currency calculator"
                lblBetrag.Text = "Amount"
                lblVon.Text = "From"
                lblNach.Text = "To"
                lblErgebnis.Text = "Result"
                cmdUmrechnen.Text = "Convert"
            ' Any language value other than "English" keeps the German texts from the designer.
            Case Else

        End Select
    End Sub

End Class
