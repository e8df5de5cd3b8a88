''' <summary>
''' Unlocks the full version of the program by checking an activation code typed into this form.
''' When the form loads, its captions are set from the language in Optionen.Sprache. The Anmelden
''' button, or Enter in the code box, compares the entered text against a fixed list of ten codes.
''' On a match it sets the shared Optionen.Vollversion flag, confirms and closes the form. On a miss
''' it shows a failure message and keeps the form open for another try.
''' </summary>
Public Class frmAnmeldung

    Private Sub frmAnmeldung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Localizes the captions before the form is first displayed.
        Sprache_Einstellen_Anmeldung()


    End Sub

    Private Sub cmdAnmelden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnmelden.Click


        ' VB array bounds are inclusive, so Codes(9) holds ten slots, indexed 0 to 9, matching the
        ' loop below.
        Dim Codes(9) As String
        Dim CodeRichtig As Boolean = False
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

        ' This parses as (txtCode.Text = "") = False, meaning a non-empty entry. Empty input, or a
        ' program already running as the full version, does nothing and shows no message.
        If txtCode.Text = "" = False And Optionen.Vollversion = False Then

            For i As Integer = 0 To 9

                ' The first exact match sets the flag and leaves the loop, so the remaining codes
                ' are not compared.
                If txtCode.Text = Codes(i) Then CodeRichtig = True : Exit For

            Next i

            If CodeRichtig = True Then

                ' Every other form that reads Optionen.Vollversion sees the unlocked state from
                ' here on.
                Optionen.Vollversion = True


                ' Any language other than English falls back to the German text.
                Select Case Optionen.Sprache

                    Case "Deutsch"

                        MsgBox("Ihnen steht ab jetzt die Vollversion CarOrganizer 1.1 PREMIUM zur Verfügung.", MsgBoxStyle.OkOnly, MsgTitle)

                    Case "English"

                        MsgBox("From now on the fullversion of CarOrganizer 1.1 PREMIUM is available to you.", MsgBoxStyle.OkOnly, MsgTitle)

                    Case Else

                        MsgBox("Ihnen steht ab jetzt die Vollversion CarOrganizer 1.1 Premium zur Verfügung", MsgBoxStyle.OkOnly, MsgTitle)

                End Select


                ' The form closes only on success; after a failed attempt it stays open.
                Me.Close()

            Else

                Select Case Optionen.Sprache

                    Case "Deutsch"

                        MsgBox("Anmeldung fehlgeschlagen. Bitte überprüfen Sie den eingegebenen Code! Bei Fragen wenden Sie sich bitte an den Autor unter www.talmera-software.de!", MsgBoxStyle.OkOnly, MsgTitle)

                    Case "English"

                        MsgBox("Activation aborted. Please check for  errors in the entered activation code! If you have questions, please contact the author at www.talmera-software.de!", MsgBoxStyle.OkOnly, MsgTitle)

                    Case Else

                        MsgBox("Anmeldung fehlgeschlagen. Bitte überprüfen Sie den eingegebenen Code! Bei Fragen wenden Sie sich bitte an den Autor unter www.talmera-software.de!", MsgBoxStyle.OkOnly, MsgTitle)

                End Select

                ' Focuses the box and selects the whole entry, so the next typed code replaces the
                ' rejected one.
                txtCode.Focus()
                txtCode.SelectionStart = 0
                txtCode.SelectionLength = txtCode.Text.Length
            End If

        End If

    End Sub

    Private Sub txtCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCode.KeyPress

        ' ChrW(13) is the Enter key. It reuses the click handler, which ignores its sender and e
        ' arguments.
        If e.KeyChar = ChrW(13) Then cmdAnmelden_Click(sender, e)

    End Sub

    Private Sub cmdKaufen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKaufen.Click
        ' The relative path is resolved against the current working directory, not necessarily the
        ' program's folder.
        Process.Start("Source\Help\vollvers.htm")
    End Sub

    ''' <summary>
    ''' Uses the same three-way language switch as the messages; the Deutsch and Case Else branches
    ''' set identical texts.
    ''' </summary>
    Private Sub Sprache_Einstellen_Anmeldung()

        Select Case Optionen.Sprache


            Case "Deutsch"

                Me.Text = "Vollversion kaufen / anmelden"
                lblAnmeld_01.Text = "Um die Vollversion 'CarOrganizer 1.1 Premium' für nur 2,95 € zu kaufen, klicken Sie bitte hier..."
                lblAnmeld_02.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldecode ein und klicken Sie auf 'Anmelden'..."
                cmdAnmelden.Text = "Anmelden"
                cmdKaufen.Text = "CarOrganizer 1.1 PREMIUM  kaufen"

            Case "English"

                Me.Text = "Purchase / activate fullversion"
                lblAnmeld_01.Text = "If you would like to purchase 'CarOrganizer 1.1 Premium' for only 2,95 €, click here..."
                lblAnmeld_02.Text = "To activate your fullversion, please enter your actication-code here and click 'Activate'..."
                cmdAnmelden.Text = "Activate"
                cmdKaufen.Text = "Purchase CarOrganizer 1.1 PREMIUM"


            Case Else

                Me.Text = "Vollversion kaufen / anmelden"
                lblAnmeld_01.Text = "Um die Vollversion 'CarOrganizer 1.1 Premium' für nur 2,95 € zu kaufen, klicken Sie bitte hier..."
                lblAnmeld_02.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldecode ein und klicken Sie auf 'Anmelden'..."
                cmdAnmelden.Text = "Anmelden"
                cmdKaufen.Text = "CarOrganizer 1.1 PREMIUM  kaufen"

        End Select

    End Sub
End Class
