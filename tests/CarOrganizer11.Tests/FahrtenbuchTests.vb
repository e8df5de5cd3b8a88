Imports System.IO
Imports System.Drawing.Printing

Partial Public Class FahrtenbuchTests

    ' The first day of the shown month.
    ReadOnly Erster As New Date(Today.Year, Today.Month, 1)

    ' Adds trips, one after the clicked first row, changes one in frmFahrtenbuchAendern, removes one after Yes;
    ' closing writes the month's log file.
    <Fact> Sub Fahrten_hinzufuegen_aendern_entfernen_speichern()
        ' gezeigt collects what frmFahrtenbuchAendern displays, so it can be checked after the
        ' main form closes.
        Dim gezeigt As String = ""
        Dim f As frmHaupt = Start("Golf")
        Fahrtenbuch(f, Sub(fb)
                           fb.dtpStart.Value = Erster
                           fb.dtpEnde.Value = Erster.AddDays(1)
                           fb.txtStartZeit.Text = "08:00"
                           fb.txtEndeZeit.Text = "17:30"
                           fb.txtReiseZweck.Text = "Messe"
                           fb.txtBesPers.Text = "Meier"
                           ' Each trip is given only its destination and end km; the file shows
                           ' Berlin running from 1000 to 1050 and Hamburg from 1050.
                           Fahrt(fb, "Berlin", "1050")
                           Fahrt(fb, "Hamburg", "1100")
                           ' A click on the grid's current row selects nothing, so row 1 is clicked first.
                           Klicke(fb.grdFahrtenbuch, 1)
                           Klicke(fb.grdFahrtenbuch, 0)
                           Fahrt(fb, "Köln", "1120")
                           ' Köln was inserted after row 0, so row 2 is now Hamburg, and the
                           ' dialog shows its days 1 and 2, its times and its start km 1050.
                           Klicke(fb.grdFahrtenbuch, 2)
                           Im(Of frmFahrtenbuchAendern)(AddressOf fb.cmdAendern.PerformClick,
                               Sub(ae)
                                   gezeigt = ae.dtpStart.Value.Day & " " & ae.txtStartZeit.Text & " " & ae.dtpEnde.Value.Day & " " & ae.txtEndeZeit.Text & " " & ae.txtKmStart.Text & " " & ae.txtReiseZiel.Text
                                   ' Changing the end km to 1130 makes the stored distance 1130 −
                                   ' 1050 = 80.
                                   ae.txtKmEnde.Text = "1130"
                                   ae.txtReiseZiel.Text = "Bremen"
                                   ae.cmdOK.PerformClick()
                               End Sub)
                           ' Row 1 is now Köln; Meldung is set to Yes before the click, so the
                           ' removal is confirmed.
                           Klicke(fb.grdFahrtenbuch, 1)
                           Meldung(DialogResult.Yes)
                           fb.cmdEntfernen.PerformClick()
                       End Sub)
        f.Close()
        Assert.Equal("1 08:00 2 17:30 1050 Hamburg", gezeigt)
        ' CR characters are stripped, so the comparison sees only LF line ends.
        Dim datei As String = File.ReadAllText(HomePfad & "DriverLog/1_Fahrtenbuch_" & Today.Year & "_" & Today.Month & ".km").Replace(vbCr, "")
        ' The file writes dates as day.month - time, with no year and no leading zeros.
        Dim d As String = "1." & Today.Month & " - 08:00" & vbLf & "2." & Today.Month & " - 17:30" & vbLf
        Assert.Equal(d & "1000" & vbLf & "1050" & vbLf & "50" & vbLf & "Berlin" & vbLf & "Messe" & vbLf & "Meier" & vbLf &
                     d & "1050" & vbLf & "1130" & vbLf & "80" & vbLf & "Bremen" & vbLf & "Messe" & vbLf & "Meier" & vbLf & "#" & vbLf, datei)
    End Sub

End Class
