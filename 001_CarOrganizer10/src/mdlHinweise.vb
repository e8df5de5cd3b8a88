' Shows a tire-change reminder in the language set in Optionen.Sprache: the winter text in the
' second half of October and the summer text on any day in May. Each reminder is shown modally
' only while its HinwZeitGest flag is False. One dialog instance serves both reminders and is
' disposed at the end. Any other language leaves the routine before anything is shown.
Option Explicit On

Module mdlHinweise
    Friend Sub Hinweise_Anzeigen()
        'Anhand der aktuellen Jahreszeit und der Hinweisgesendet-Variable wird entschieden, ob ein Hinweis gezeigt wird oder nicht.
        Dim frmDialog As New frmHinweise
        Dim Hinweis(0 To 1) As String

        Select Case Optionen.Sprache
            Case "Deutsch"
                Hinweis(0) = "Haben Sie schon Winterreifen aufgezogen?...Wenn die Temperaturen dauerhaft unter 8°C sinken, sollten Sie nur noch mit Winterreifen fahren."
                Hinweis(1) = "Haben Sie schon Sommerreifen aufgezogen?...Dauerhafte Temperaturen von über 10°C führen zu erhöhtem Verschleiß Ihrer Winterreifen."
            Case "English"
                Hinweis(0) = "Have you already had your tires changed to winter tires?...When the temperatures drop below 8°C you should only drive with winter tires."
                Hinweis(1) = "Have you already had your tires changed to summer tires?...When the temperatures are steadily above 10°C your winter tires will be weared off more quickly."
            Case Else
                Exit Sub

        End Select

        ' Month 10 with Day >= 15 limits this to 15 to 31 October. The flag is set only after the
        ' modal dialog closes.
        If HinwZeitGest(0) = False And Today.Month = 10 And Today.Day >= 15 Then
            frmDialog.lblHinweisText.Text = Hinweis(0)
            frmDialog.picBild.Image = frmDialog.imgHinweise.Images(0)
            frmDialog.ShowDialog()
            HinwZeitGest(0) = True
        End If


        ' Day >= 1 holds for every day, so this covers all of May.
        If HinwZeitGest(1) = False And Today.Month = 5 And Today.Day >= 1 Then
            frmDialog.lblHinweisText.Text = Hinweis(1)
            frmDialog.picBild.Image = frmDialog.imgHinweise.Images(1)
            frmDialog.ShowDialog()
            HinwZeitGest(1) = True
        End If
        frmDialog.Dispose()
    End Sub


End Module
