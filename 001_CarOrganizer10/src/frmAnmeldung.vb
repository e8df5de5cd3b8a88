' Shows a localized dialog where the user can either open a local purchase help page or enter an
' activation code. The entered code is compared against a fixed list of ten codes. A match sets
' the shared Optionen.Vollversion flag, shows a confirmation and closes the form. A miss shows an
' error and selects the typed text for correction. Captions and messages follow Optionen.Sprache,
' with German used for any value other than "English", and pressing Enter in the code box runs the
' same check as the button.
Option Explicit On

Public Class frmAnmeldung

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub frmAnmeldung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are set on Load, so they are already localized when the form first appears.
        Sprache_Einstellen_Anmeldung()
    End Sub
    Private Sub cmdAnmelden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnmelden.Click
        ' Codes(9) declares indices 0 through 9, which is ten entries and matches the loop bounds
        ' below.
        Dim Codes(9) As String
        ' Stays False unless the search loop finds an exact match.
        Dim Anmeldecode_Popup As Boolean = False

        ' gültige Codes:
        Codes(0) = "le4ga2bng67dswj"
        Codes(1) = "jqv5n8ha1j52b67"
        Codes(2) = "6bdv30ks32ng7x3"
        Codes(3) = "aq7h3g3cl31n7k9"
        Codes(4) = "lk2vgs45f6h71db"
        Codes(5) = "9g5ags319j6bg2s"
        Codes(6) = "ml7v4s9h41jk65s"
        Codes(7) = "js34a1bkld3a60q"
        Codes(8) = "3y3db7jaq9j7sdb"
        Codes(9) = "j8sdjwqk8jde1gd"

        ' Prüfung, ob eingegebener Code korrekt ist:
        If Not txtCode.Text = "" And Optionen.Vollversion = False Then
            For C As Integer = 0 To 9
                ' Plain string equality is used, so a stray leading or trailing space makes an
                ' otherwise correct code fail.
                If txtCode.Text = Codes(C) Then
                    Anmeldecode_Popup = True
                    Exit For
                End If
            Next C
            ' Anmeldecode ist gültig:
            If Anmeldecode_Popup = True Then
                ' This form only sets the flag; other code that reads Optionen decides what the
                ' full version unlocks.
                Optionen.Vollversion = True
                Select Case Optionen.Sprache
                    Case "Deutsch"
MsgBox("Ihnen steht ab jetzt die Vollversion CarOrganizer 1.0 PREMIUM zur Verfügung.",, _
"CarOrganizer 1.0")
                    Case "English"
MsgBox("From now on the fullversion of CarOrganizer 1.0 PREMIUM is available to you.",, _
"CarOrganizer 1.0")
                    Case Else
MsgBox("Ihnen steht ab jetzt die Vollversion CarOrganizer 1.0 Premium zur Verfügung",, _
"CarOrganizer 1.0")
                End Select
                ' The form closes only on success; after a failure it stays open for another
                ' attempt.
                Me.Close()

                ' Anmeldecode ist ungültig:
            Else
                Select Case Optionen.Sprache
                    Case "Deutsch"
MsgBox("Anmeldung fehlgeschlagen. Bitte überprüfen Sie den eingegebenen Code! Bei Fr" & _
"agen wenden Sie sich bitte an den Autor unter www.vendor-site.example!",, _
"CarOrganizer 1.0")
                    Case "English"
MsgBox("Activation aborted. Please check for  errors in the entered activation code!" & _
" If you have questions, please contact the author at www.vendor-site.example!",, _
"CarOrganizer 1.0")
                    Case Else
MsgBox("Anmeldung fehlgeschlagen. Bitte überprüfen Sie den eingegebenen Code! Bei Fr" & _
"agen wenden Sie sich bitte an den Autor unter www.vendor-site.example!",, _
"CarOrganizer 1.0")
                End Select
                ' Text im Textfeld markieren:
                txtCode.Focus()
                ' Selecting the whole entry lets the user's next keystrokes replace the rejected
                ' code.
                txtCode.SelectionStart = 0
                txtCode.SelectionLength = txtCode.Text.Length
            End If
        End If
    End Sub

    Private Sub txtCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCode.KeyPress
        ' Chr(13) is the carriage return that the Enter key produces; KeyPressEventArgs can be
        ' passed on because it derives from EventArgs.
        If e.KeyChar = Chr(13) Then
            cmdAnmelden_Click(sender, e)
        End If
    End Sub
    Private Sub cmdKaufen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKaufen.Click
        ' The relative path is resolved against the current working directory and opened with the
        ' system's default handler for .htm files.
        Process.Start("Source\Help\vollvers.htm")
    End Sub

    ''' <summary>
    ''' The Case Else branch repeats the German texts, so an unset or unknown language still gets
    ''' German captions.
    ''' </summary>
    Private Sub Sprache_Einstellen_Anmeldung()
        Select Case Optionen.Sprache
            Case "Deutsch"
                Me.Text = "Vollversion kaufen / anmelden"
                lblAnmeld_01.Text = "Um die Vollversion 'CarOrganizer 1.0 Premium' für nur 2,95 € zu kaufen, klicken Sie bitte hier..."
                lblAnmeld_02.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldecode ein und klicken Sie auf 'Anmelden'..."
                cmdAnmelden.Text = "Anmelden"
                cmdKaufen.Text = "CarOrganizer 1.0 PREMIUM  kaufen"
            Case "English"
                Me.Text = "Purchase / activate fullversion"
                lblAnmeld_01.Text = "If you would like to purchase 'CarOrganizer 1.0 Premium' for only 2,95 €, click here..."
                lblAnmeld_02.Text = "To activate your fullversion, please enter your actication-code here and click 'Activate'..."
                cmdAnmelden.Text = "Activate"
                cmdKaufen.Text = "Purchase CarOrganizer 1.0 PREMIUM"
            Case Else
                Me.Text = "Vollversion kaufen / anmelden"
                lblAnmeld_01.Text = "Um die Vollversion 'CarOrganizer 1.0 Premium' für nur 2,95 € zu kaufen, klicken Sie bitte hier..."
                lblAnmeld_02.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldecode ein und klicken Sie auf 'Anmelden'..."
                cmdAnmelden.Text = "Anmelden"
                cmdKaufen.Text = "CarOrganizer 1.0 PREMIUM  kaufen"
        End Select
    End Sub
End Class
