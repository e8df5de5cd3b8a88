Imports System.IO
Imports System.Drawing.Printing

Partial Public Class FahrtenbuchTests

    ' The first day of the shown month; the log's date pickers allow only this month.
    ReadOnly Erster As New Date(Today.Year, Today.Month, 1)

    ' Adds trips, one after the clicked first row, removes one after Yes; closing writes the month's log file.
    <Fact> Sub Fahrten_hinzufuegen_entfernen_speichern()
        Dim f As frmHaupt = Start("Golf")
        Fahrtenbuch(f, Sub(fb)
                           fb.dtpStart.Value = Erster
                           fb.dtpEnde.Value = Erster.AddDays(1)
                           fb.txtStartZeit.Text = "08:00"
                           fb.txtEndeZeit.Text = "17:30"
                           fb.txtReiseZweck.Text = "Messe"
                           fb.txtBesPers.Text = "Meier"
                           Fahrt(fb, "Berlin", "1050")
                           Fahrt(fb, "Hamburg", "1100")
                           Klicke(fb.grdFahrtenbuch, 0)
                           Fahrt(fb, "Köln", "1120")
                           Klicke(fb.grdFahrtenbuch, 2)
                           Meldung(DialogResult.Yes)
                           fb.cmdEntfernen.PerformClick()
                       End Sub)
        f.Close()
        Dim datei As String = File.ReadAllText(Path.Combine("Source", "DriverLog", "1_Fahrtenbuch_" & Today.Year & "_" & Today.Month & ".km")).Replace(vbCr, "")
        Dim d As String = "1." & Today.Month & " - 08:00" & vbLf & "2." & Today.Month & " - 17:30" & vbLf
        Assert.Equal(d & "1000" & vbLf & "1050" & vbLf & "50" & vbLf & "Berlin" & vbLf & "Messe" & vbLf & "Meier" & vbLf &
                     d & "1100" & vbLf & "1120" & vbLf & "20" & vbLf & "Köln" & vbLf & "Messe" & vbLf & "Meier" & vbLf & "#" & vbLf, datei)
    End Sub

End Class
