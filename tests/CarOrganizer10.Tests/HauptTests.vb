Imports System.IO

Public Class HauptTests

    ' Adds a vehicle in the options and a fuel and a service entry, closes and reads the month file.
    <Fact> Sub Eintraege_werden_beim_Schliessen_gespeichert()
        NeuerOrdner()
        Dim f As New frmHaupt
        f.Show()
        Bei("frmOptionen", Sub(o)
                               Dim opt As frmOptionen = o
                               opt.txtFzgName.Text = "Golf"
                               opt.txtKmStand.Text = "1000"
                               opt.cmbBaujahr.Text = "2005"
                               opt.cmdFzgHinzufuegen.PerformClick()
                               opt.cmdOK.PerformClick()
                           End Sub)
        f.mnuOptionen.PerformClick()
        f.cmbKostenarten.SelectedIndex = 0
        f.txtKmStand.Text = "1500"
        f.txtKraftstMenge.Text = "40"
        f.txtBetrag.Text = "55,5"
        f.cmdHinzufuegen.PerformClick()
        f.cmbKostenarten.SelectedIndex = 1
        f.txtBemerkungen.Text = "Inspektion"
        f.txtBetrag.Text = "120"
        f.cmdHinzufuegen.PerformClick()
        f.Close()
        Dim datei As String = File.ReadAllText(Path.Combine("Source", "Costs", "1_Kosten_" & Today.Year & "_" & Today.Month & ".km"))
        Assert.Contains("Tanken" & vbLf & Today.Date.ToString() & vbLf & "1500" & vbLf & "#" & vbLf & "40" & vbLf & "55,50" & vbLf & "EUR", datei.Replace(vbCr, ""))
        Assert.Contains("Service" & vbLf & Today.Date.ToString() & vbLf & "Inspektion" & vbLf & "#" & vbLf & "#" & vbLf & "120,00", datei.Replace(vbCr, ""))
    End Sub

End Class
