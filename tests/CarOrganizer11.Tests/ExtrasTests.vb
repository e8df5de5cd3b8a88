Imports System.IO

Public Class ExtrasTests

    ' The Extras menu opens the calculator (12,5 × 4 = 50) and the currency calculator (100 USD at 0,8 = 80,00 EUR).
    <Fact> Sub Rechner_aus_dem_Menue()
        Dim h As frmHaupt = Start()
        h.mnuTaschenrechner.PerformClick()
        Dim tr As frmTaschenrechner = Application.OpenForms("frmTaschenrechner")
        For Each b As Button In {tr.cmd1, tr.cmd2, tr.cmdKomma, tr.cmd5, tr.cmdMal, tr.cmd4, tr.cmdGleich}
            b.PerformClick()
        Next
        Assert.Equal("50", tr.txtAnzeige.Text)
        tr.Close()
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

    ' "Vollversion anmelden / kaufen": an empty code does nothing, "123" is refused with a message; the dialog stays open, the full version off.
    <Fact> Sub Falscher_Code_wird_abgewiesen()
        Dim f As frmHaupt = Start()
        Dim text As Func(Of String) = Nothing
        Dim offen As Boolean
        Im(Of frmAnmeldung)(AddressOf f.mnuKaufen.PerformClick,
            Sub(an)
                an.cmdAnmelden.PerformClick()
                an.txtCode.Text = "123"
                text = Meldung(DialogResult.OK)
                an.cmdAnmelden.PerformClick()
                offen = an.Visible
            End Sub)
        f.Close()
        Assert.StartsWith("Anmeldung fehlgeschlagen", text())
        Assert.True(offen)
        Assert.False(Optionen.Vollversion)
    End Sub

    ' "Info..." opens frmInfo; the pages that Help (F1) and "buy" open ship in Source\Help beside the program.
    <Fact> Sub Info_und_Hilfeseiten()
        Dim f As frmHaupt = Start()
        Dim titel As String = Nothing
        Im(Of frmInfo)(AddressOf f.mnuInfo.PerformClick, Sub(i) titel = i.Text)
        f.Close()
        Assert.Equal("Info...", titel)
        Dim hilfe As String = Path.Combine(Path.GetDirectoryName(GetType(frmHaupt).Assembly.Location), "Source", "Help")
        For Each s As String In {"index.htm", "index_eng.htm", "vollvers.htm"}
            Assert.True(File.Exists(Path.Combine(hilfe, s)), s)
        Next
    End Sub

End Class
