Imports System.IO

Public Class HauptTests

    ' Adds a vehicle and a cost entry, changes it through "Ändern", closes and reads the month file.
    <Fact> Sub Eintrag_aendern_und_speichern()
        HomePfad = Path.Combine(NeuerOrdner(), "CarOrganizer") & Path.DirectorySeparatorChar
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
        f.cmbKostenarten.SelectedIndex = 1
        f.txtBemerkungen.Text = "Inspektion"
        f.txtBetrag.Text = "120"
        f.cmdHinzufuegen.PerformClick()
        Klicke(f.grdKosten, 0)
        Bei("frmEintragAendern", Sub(a)
                                     Dim ae As frmEintragAendern = a
                                     ae.txtBemerkungen.Text = "Ölwechsel"
                                     ae.txtBetrag.Text = "80"
                                     ae.cmdOK.PerformClick()
                                 End Sub)
        f.cmdAendern.PerformClick()
        f.Close()
        Dim datei As String = File.ReadAllText(HomePfad & "Costs/1_Kosten_" & Today.Year & "_" & Today.Month & ".km").Replace(vbCr, "")
        Assert.Contains("Service" & vbLf & CStr(Today) & vbLf & "Ölwechsel" & vbLf & "#" & vbLf & "#" & vbLf & "80,00", datei)
        Assert.DoesNotContain("Inspektion", datei)
    End Sub

End Class
