Imports System.IO

Partial Public Class ExtrasTests

    ' The Extras menu opens the calculator (12,5 × 4 = 50) and the currency calculator (100 USD at 0,8 = 80,00 EUR).
    <Fact> Sub Rechner_aus_dem_Menue()
        Dim h As frmHaupt = Start()
        h.mnuTaschenrechner.PerformClick()
        Dim tr As frmTaschenrechner = Application.OpenForms("frmTaschenrechner")
        ' The buttons are clicked in typing order: 1, 2, comma, 5, times, 4, equals.
        For Each b As Button In {tr.cmd1, tr.cmd2, tr.cmdKomma, tr.cmd5, tr.cmdMal, tr.cmd4, tr.cmdGleich}
            b.PerformClick()
        Next
        Assert.Equal("50", tr.txtAnzeige.Text)
        tr.Close()
        ' ReDim Preserve keeps EUR at index 0 and adds USD at index 1, which is the entry picked
        ' through cmbVon index 1.
        ReDim Preserve Waehrung(1)
        Waehrung(1).Name = "USD"
        Waehrung(1).Faktor = 0.8
        h.mnuWaehrungsrechner.PerformClick()
        Dim wr As frmWaehrRechner = Application.OpenForms("frmWaehrRechner")
        wr.txtBetrag.Text = "100"
        wr.cmbVon.SelectedIndex = 1
        wr.cmdUmrechnen.PerformClick()
        Assert.Equal("80,00", wr.lblErgebnisWert.Text)
        wr.Close()
        h.Close()
    End Sub

End Class
