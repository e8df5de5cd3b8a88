Imports System.IO

Public Class HauptTests

    ' Adds a vehicle and a cost entry, changes it through "Ändern", closes and reads the month file.
    <Fact> Sub Eintrag_aendern_und_speichern()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 1, "Inspektion", "120")
        Klicke(f.grdKosten, 0)
        Im(Of frmEintragAendern)(AddressOf f.cmdAendern.PerformClick,
            Sub(ae)
                ae.txtBemerkungen.Text = "Ölwechsel"
                ae.txtBetrag.Text = "80"
                ae.cmdOK.PerformClick()
            End Sub)
        f.Close()
        Dim datei As String = File.ReadAllText(HomePfad & "Costs/1_Kosten_" & Today.Year & "_" & Today.Month & ".km").Replace(vbCr, "")
        Assert.Contains("Service" & vbLf & CStr(Today) & vbLf & "Ölwechsel" & vbLf & "#" & vbLf & "#" & vbLf & "80,00", datei)
        Assert.DoesNotContain("Inspektion", datei)
    End Sub

End Class
