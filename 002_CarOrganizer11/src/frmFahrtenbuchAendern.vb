''' <summary>
''' Lets the user edit one entry of the logbook table, the row at index SelFahrtenbuchZeile in
''' TabelleFahrtenbuch. On load, Fenster_Anzeigen splits the two stored "day.month - time" strings
''' into date pickers and time fields and copies the km and text columns into their boxes;
''' Sprache_Einstellen_FahrtenbuchAendern then sets the captions. While typing, each time field is
''' passed through Kontr_TextBox_UhrZeit, and it is formatted with Format_TextBox_Uhrzeit when it
''' loses focus. cmdOK writes every field back into the same row in the same string format, so the
''' next load reads it again, while cmdAbbrechen closes without touching the row.
''' </summary>
Public Class frmFahrtenbuchAendern

    Private Sub frmFahrtenbuchAendern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fenster_Anzeigen()
        Sprache_Einstellen_FahrtenbuchAendern()

    End Sub

    Private Sub txtStartZeit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartZeit.Click
        'wählt den gesamten Text im Feld aus
        txtStartZeit.SelectionStart = 0
        txtStartZeit.SelectionLength = txtStartZeit.Text.Length
    End Sub

    Private Sub txtStartZeit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartZeit.TextChanged
        'ruft die Methode Kontr_TextBox_UhrZeit im Modul 'mdlKontrollFunktionen' auf
        Dim positionscursor As Integer = txtStartZeit.SelectionStart
        Dim zeitText As String = txtStartZeit.Text
        Kontr_TextBox_UhrZeit(zeitText, positionscursor)
        ' Assigning a different value raises TextChanged again, so the check then runs once more
        ' on its own result.
        txtStartZeit.Text = zeitText
        txtStartZeit.SelectionStart = positionscursor
    End Sub

    ''' <summary>
    ''' The formatted text is only written back when the field is left, so partial input is not
    ''' reformatted while it is still being typed.
    ''' </summary>
    Private Sub txtStartZeit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartZeit.Leave
        'ruft die Methode Format_TextBox_Uhrzeit im Modul 'mdlKontrollFunktionen' auf
        Dim zeitText As String = txtStartZeit.Text
        Format_TextBox_Uhrzeit(zeitText)
        txtStartZeit.Text = zeitText
    End Sub

    Private Sub txtEndeZeit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEndeZeit.Click
        'wählt den gesamten Text im Feld aus
        txtEndeZeit.SelectionStart = 0
        txtEndeZeit.SelectionLength = txtEndeZeit.Text.Length
    End Sub

    Private Sub txtEndeZeit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEndeZeit.TextChanged
        'ruft die Methode Kontr_TextBox_UhrZeit im Modul 'mdlKontrollFunktionen' auf
        Dim positionscursor As Integer = txtEndeZeit.SelectionStart
        Dim zeitText As String = txtEndeZeit.Text
        Kontr_TextBox_UhrZeit(zeitText, positionscursor)
        txtEndeZeit.Text = zeitText
        txtEndeZeit.SelectionStart = positionscursor
    End Sub

    Private Sub txtEndeZeit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndeZeit.Leave
        'ruft die Methode Format_TextBox_Uhrzeit im Modul 'mdlKontrollFunktionen' auf
        Dim zeitText As String = txtEndeZeit.Text
        Format_TextBox_Uhrzeit(zeitText)
        txtEndeZeit.Text = zeitText
    End Sub

    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        'schliessen
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Without a number in both km fields nothing is changed and the window stays open.
        If Not IsNumeric(txtKmStart.Text) Or Not IsNumeric(txtKmEnde.Text) Then Exit Sub
        'Änderungen werden gespeichert
        With TabelleFahrtenbuch.Rows(SelFahrtenbuchZeile)
            'Datum
            .Item(0) = dtpStart.Value.Day & "." & _
                        dtpStart.Value.Month & " - " & _
                        txtStartZeit.Text

            .Item(1) = dtpEnde.Value.Day & "." & _
                        dtpEnde.Value.Month & " - " & _
                        txtEndeZeit.Text

            'Km
            .Item(2) = txtKmStart.Text
            .Item(3) = txtKmEnde.Text
            ' The distance is end minus start, e.g. 12730 - 12500 gives "230".
            .Item(4) = CStr(CInt(txtKmEnde.Text) - CInt(txtKmStart.Text))

            'Weiteres
            .Item(5) = txtReiseZiel.Text
            .Item(6) = txtReiseZweck.Text
            .Item(7) = txtBesPers.Text
        End With
        'und schliessen
        Me.Close()
    End Sub

    Private Sub Sprache_Einstellen_FahrtenbuchAendern()
        'Text für die Sprache einstellen
        Select Case Optionen.Sprache
            Case "Deutsch"
                Me.Text = "Eintrag ändern"
                lblStart.Text = "Start"
                lblEnde.Text = "Ende"
                lblKmStart.Text = "km-Stand"
                lblKmEnde.Text = "km-Stand"
                lblZiel.Text = "Reiseziel"
                lblZweck.Text = "Reisezweck"
                lblBesPersonen.Text = "Besuchte Personen"

                cmdAbbrechen.Text = "Abbrechen"
            Case "English"
                Me.Text = "Change entry"
                lblStart.Text = "Start"
                lblEnde.Text = "Finish"
                lblKmStart.Text = "Mileage"
                lblKmEnde.Text = "Mileage"
                lblZiel.Text = "Destination"
                lblZweck.Text = "Purpose"
                lblBesPersonen.Text = "Visited people"

                cmdAbbrechen.Text = "Cancel"
            Case Else
                Me.Text = "Eintrag ändern"
                lblStart.Text = "Start"
                lblEnde.Text = "Ende"
                lblKmStart.Text = "km-Stand"
                lblKmEnde.Text = "km-Stand"
                lblZiel.Text = "Reiseziel"
                lblZweck.Text = "Reisezweck"
                lblBesPersonen.Text = "Besuchte Personen"

                cmdAbbrechen.Text = "Abbrechen"
        End Select
    End Sub

    Private Sub Fenster_Anzeigen()
        Dim i As Integer
        Dim lokal_tag As String
        Dim lokal_monat As String
        Dim ZeitString As String
        Dim lokal_tagundmonat As String

        ' The parts start empty because the loops below build them by appending one character at a
        ' time.
        lokal_tag = ""
        lokal_monat = ""
        ZeitString = ""
        lokal_tagundmonat = ""

        'die momentan ausgewählten Daten ausgeben
        With TabelleFahrtenbuch.Rows(SelFahrtenbuchZeile)
            'Datum
            'Tag und Monat
            i = 1
            Do
                ' The loop also stops once i reaches the string's length, so it never reads past
                ' the end when there is no dot.
                If Mid(.Item(0), i, 1) = "." Or _
                    i >= Len(.Item(0)) Then Exit Do

                lokal_tag = lokal_tag & Mid(.Item(0), i, 1)
                i = i + 1
            Loop
            ' Skips the dot so the month loop starts on the first month digit; e.g. for "5.3 -
            ' 08:15" the day is "5" and i becomes 3.
            i = i + 1
            Do
                ' The month ends at the first space, so "5.3 - 08:15" yields "3".
                If Mid(.Item(0), i, 1) = " " Or _
                   i >= Len(.Item(0)) Then Exit Do

                lokal_monat = lokal_monat & Mid(.Item(0), i, 1)
                i = i + 1
            Loop
            Try
                ' The year comes from Datum, because the stored text holds only day and month, and
                ' DateTime.Parse reads the string by the current culture's date order.
                lokal_tagundmonat = lokal_tag & "." & lokal_monat & "." & Datum.Year
                dtpStart.Value = DateTime.Parse(lokal_tagundmonat)
                ' If the parsed month differs from the stored month, day and month are swapped and
                ' parsed again. Today is the last fallback when neither order parses.
                If DateTime.Parse(lokal_tagundmonat).Month <> CInt(lokal_monat) Then
                    Try
                        lokal_tagundmonat = lokal_monat & "." & lokal_tag & "." & Datum.Year
                        dtpStart.Value = DateTime.Parse(lokal_tagundmonat)
                    Catch ex As Exception
                        dtpStart.Value = Today
                    End Try
                End If
            Catch ex As Exception
                Try
                    lokal_tagundmonat = lokal_monat & "." & lokal_tag & "." & Datum.Year
                    dtpStart.Value = DateTime.Parse(lokal_tagundmonat)
                Catch ex1 As Exception
                    dtpStart.Value = Today
                End Try
            End Try

            'Zeit
            i = i + 3
            ' Mid returns everything left from i when the length asked for runs past the end, so
            ' the whole time part is taken.
            ZeitString = Mid(.Item(0), i, Len(.Item(0)) - 1)
            txtStartZeit.Text = ZeitString

            ' The counter and all parts are reset because the finish column is parsed the same way
            ' from its first character.
            i = 1
            lokal_tag = ""
            lokal_monat = ""
            lokal_tagundmonat = ""
            ZeitString = ""

            'Tag und Monat
            Do
                If Mid(.Item(1), i, 1) = "." Or _
                    i >= Len(.Item(1)) Then Exit Do

                lokal_tag = lokal_tag & Mid(.Item(1), i, 1)
                i = i + 1
            Loop
            i = i + 1
            Do
                If Mid(.Item(1), i, 1) = " " Or _
                   i >= Len(.Item(1)) Then Exit Do

                lokal_monat = lokal_monat & Mid(.Item(1), i, 1)
                i = i + 1
            Loop
            Try
                ' Same day-first attempt, swapped retry and fallback to today as for the start
                ' date.
                lokal_tagundmonat = lokal_tag & "." & lokal_monat & "." & Datum.Year
                dtpEnde.Value = DateTime.Parse(lokal_tagundmonat)
                If DateTime.Parse(lokal_tagundmonat).Month <> CInt(lokal_monat) Then
                    Try
                        lokal_tagundmonat = lokal_monat & "." & lokal_tag & "." & Datum.Year
                        dtpEnde.Value = DateTime.Parse(lokal_tagundmonat)
                    Catch ex As Exception
                        dtpEnde.Value = Today
                    End Try
                End If
            Catch ex As Exception
                Try
                    lokal_tagundmonat = lokal_monat & "." & lokal_tag & "." & Datum.Year
                    dtpEnde.Value = DateTime.Parse(lokal_tagundmonat)
                Catch ex1 As Exception
                    dtpEnde.Value = Today
                End Try
            End Try

            'Zeit
            i = i + 3
            ZeitString = Mid(.Item(1), i, Len(.Item(1)) - 1)
            txtEndeZeit.Text = ZeitString

            ' Column 4, the distance, is not shown because cmdOK recomputes it from these two
            ' values.
            txtKmStart.Text = .Item(2)
            txtKmEnde.Text = .Item(3)

            txtReiseZiel.Text = .Item(5)
            txtReiseZweck.Text = .Item(6)
            txtBesPers.Text = .Item(7)
        End With
    End Sub

End Class
