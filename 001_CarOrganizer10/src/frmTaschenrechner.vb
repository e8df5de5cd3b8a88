Public Class frmTaschenrechner
    Inherits System.Windows.Forms.Form

    'Zwischenergebnis, gewählte Rechenart und ob die nächste Taste eine neue Zahl beginnt
    Private Wert As Double
    Private Rechenart As String = ""
    Private NeueZahl As Boolean = True
    Private FehlerText As String

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub frmTaschenrechner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Sprache_Einstellen_Taschenrechner()

        ' The separator of the current culture, so CDbl reads the display back.
        cmdKomma.Text = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
    End Sub

    Private Sub cmdZiffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd0.Click, cmd1.Click, cmd2.Click, cmd3.Click, cmd4.Click, cmd5.Click, cmd6.Click, cmd7.Click, cmd8.Click, cmd9.Click, cmdKomma.Click
        If NeueZahl Then
            txtAnzeige.Text = "0"
            NeueZahl = False
        End If

        If sender Is cmdKomma Then
            'Komma nur einmal je Zahl
            If txtAnzeige.Text.IndexOf(cmdKomma.Text) = -1 Then txtAnzeige.Text &= cmdKomma.Text
        ElseIf txtAnzeige.Text = "0" Then
            txtAnzeige.Text = CType(sender, Button).Text
        Else
            txtAnzeige.Text &= CType(sender, Button).Text
        End If
    End Sub

    Private Sub cmdRechenart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlus.Click, cmdMinus.Click, cmdMal.Click, cmdGeteilt.Click
        ' A number just typed is first worked off with the previous operation.
        If Not NeueZahl Then Rechnen()
        Rechenart = CType(sender, Button).Text
    End Sub

    Private Sub cmdGleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGleich.Click
        If Not NeueZahl Then Rechnen()
        Rechenart = ""
    End Sub

    Private Sub cmdC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdC.Click
        Wert = 0
        Rechenart = ""
        NeueZahl = True
        txtAnzeige.Text = "0"
    End Sub

    Private Sub Rechnen()
        Dim Zahl As Double = CDbl(txtAnzeige.Text)

        NeueZahl = True

        Select Case Rechenart
            Case "+"
                Wert = Wert + Zahl
            Case "-"
                Wert = Wert - Zahl
            Case "×"
                Wert = Wert * Zahl
            Case "÷"
                If Zahl = 0 Then
                    'Division durch 0: Fehlertext statt einer Zahl, weiter mit 0
                    Wert = 0
                    txtAnzeige.Text = FehlerText
                    Exit Sub
                End If
                Wert = Wert / Zahl
            Case Else
                Wert = Zahl
        End Select

        txtAnzeige.Text = CStr(Wert)
    End Sub

    Private Sub Sprache_Einstellen_Taschenrechner()
        Select Case Optionen.Sprache
            Case "English"
                Me.Text = "Calculator"
                FehlerText = "Error"
            ' Any language value other than "English" falls back to German.
            Case Else
                Me.Text = "Taschenrechner"
                FehlerText = "Fehler"
        End Select
    End Sub

End Class
