''' <summary>
''' Shows a hints dialog whose checkbox mirrors the shared Optionen.HinwAnz setting: on load it sets
''' the captions for the chosen language and copies the setting into the checkbox, and on close it
''' writes the checkbox back. Because the write happens in the Closed handler, every way of closing
''' the dialog saves the setting, not only the OK button.
''' </summary>
Public Class frmHinweise
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub 'New


    Private Sub frmHinweise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Sprache_Einstellen_Hinweise()
        chkHinweiseAnzeigen.Checked = Optionen.HinwAnz
    End Sub

    Private Sub frmHinweise_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Optionen.HinwAnz = chkHinweiseAnzeigen.Checked
    End Sub


    'Sprache_Einstellen
    '
    'Setzt die Bedienelement-Beschriftungen auf die erwählte Sprache
    '-----------------------------------------------------------------------
    Private Sub Sprache_Einstellen_Hinweise()
        Dim strSprache As String

        'Spracheinstellung laden
        strSprache = Optionen.Sprache

        ' Only "Deutsch" and "English" match, and the comparison is exact and case-sensitive; any
        ' other value leaves the designer captions unchanged.
        If strSprache = "Deutsch" Then
            'Texte
            Me.Text = "Hinweis"
            chkHinweiseAnzeigen.Text = "Hinweise beim Starten anzeigen"

            ' ----------------------------------------------------
            'Englisch
            ' ----------------------------------------------------
        ElseIf strSprache = "English" Then
            'Texte
            Me.Text = "Pointer"
            chkHinweiseAnzeigen.Text = "Show pointers at start"

        Else
            Exit Sub
        End If

    End Sub 'Sprache_Einstellen


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Closing raises Closed, which stores the checkbox state in Optionen.HinwAnz.
        Me.Close()
    End Sub

End Class
