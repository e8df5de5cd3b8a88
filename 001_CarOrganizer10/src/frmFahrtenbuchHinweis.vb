''' <summary>
''' Shows a notice about the driver's log and lets the user choose whether it should appear at each
''' start. On load, the texts are set for the selected language and the checkbox takes its state
''' from Optionen.HinwFahrtBuchAnz. The checkbox value is written back to that option both on OK and
''' when the form closes, so the choice is kept however the form is left.
''' </summary>
Public Class frmFahrtenbuchHinweis
    Inherits System.Windows.Forms.Form

#Region " Windows Form-Designer generated code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

    Private Sub frmFahrtenbuchHinweis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Sprache_Einstellen_FahrtenbuchHinweise()

        chkHinwAnz.Checked = Optionen.HinwFahrtBuchAnz
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Optionen.HinwFahrtBuchAnz = chkHinwAnz.Checked
        Me.Close()
    End Sub

    Private Sub frmFahrtenbuchHinweis_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' This also saves the choice when the window is closed without OK. After OK, Me.Close
        ' raises this event and writes the same value again.
        Optionen.HinwFahrtBuchAnz = chkHinwAnz.Checked
    End Sub

    Private Sub Sprache_Einstellen_FahrtenbuchHinweise()
        ' Every value other than "English", including unknown ones, falls through to the German
        ' texts in Case Else.
        Select Case Optionen.Sprache
            Case "Deutsch"
                chkHinwAnz.Text = "Hinweis bei jedem Start anzeigen"
                lblHinweis.Text = "Die Firma Talmera Software kann keine Garantie geben, dass dieses Fahrtenbuch von Ihrem zuständigen Finanzamt anerkannt wird. Im Falle einer Nichtanerkennung übernimmt Talmera Software keine Haftung für Schäden irgendeiner Art."
            Case "English"
                chkHinwAnz.Text = "Always show this remark"
                lblHinweis.Text = "Talmera Software cannot guarantee that this elektronic driver's log will be accepted by your tax office. In case of unacceptance, Talmera Software will not be liable for any damage."
            Case Else
                chkHinwAnz.Text = "Hinweis bei jedem Start anzeigen"
                lblHinweis.Text = "Die Firma Talmera Software kann keine Garantie geben, dass dieses Fahrtenbuch von Ihrem zuständigen Finanzamt anerkannt wird. Im Falle einer Nichtanerkennung übernimmt Talmera Software keine Haftung für Schäden irgendeiner Art."
        End Select
    End Sub

End Class
