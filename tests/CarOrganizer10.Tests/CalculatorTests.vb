''' <summary>
''' Drives the calculator and the currency converter through the main window's Extras menu, clicking
''' their buttons as a user would and reading the results from the display box and the result label.
''' </summary>
Public Class CalculatorTests

    ' Opened from the Extras menu: 12,5 × 4 = gives 50; 7 ÷ 0 = gives the error text.
    <Fact> Sub Taschenrechner_rechnet_und_meldet_Division_durch_0()
        Dim h As frmHaupt = Start()
        h.mnuTaschenrechner.PerformClick()
        ' The menu shows the form, so the test fetches it by name from Application.OpenForms
        ' instead of creating one.
        Dim f As frmTaschenrechner = Application.OpenForms("frmTaschenrechner")
        For Each b As Button In {f.cmd1, f.cmd2, f.cmdKomma, f.cmd5, f.cmdMal, f.cmd4, f.cmdGleich}
            b.PerformClick()
        Next
        Assert.Equal("50", f.txtAnzeige.Text)
        For Each b As Button In {f.cmd7, f.cmdGeteilt, f.cmd0, f.cmdGleich}
            b.PerformClick()
        Next
        Assert.Equal("Fehler", f.txtAnzeige.Text)
        f.Close()
        h.Close()
    End Sub

    ' Opened from the Extras menu, with USD at 0.8 EUR per dollar: 100 USD are 80,00 EUR and 100 EUR are 125,00 USD.
    <Fact> Sub Waehrungsrechner_rechnet_ueber_die_Faktoren_um()
        Dim h As frmHaupt = Start()
        ' Preserve keeps entry 0, which the target box shows as EUR, and adds USD as entry 1.
        ReDim Preserve Waehrung(1)
        Waehrung(1).Name = "USD"
        Waehrung(1).Faktor = 0.8
        h.mnuWaehrungsrechner.PerformClick()
        Dim f As frmWaehrRechner = Application.OpenForms("frmWaehrRechner")
        Assert.Equal("EUR", f.cmbNach.Text)
        f.txtBetrag.Text = "100"
        f.cmbVon.SelectedIndex = 1
        f.cmdUmrechnen.PerformClick()
        Assert.Equal("80,00", f.lblErgebnisWert.Text)
        f.cmbVon.SelectedIndex = 0
        f.cmbNach.SelectedIndex = 1
        ' Reversed, the factor divides: 100 / 0,8 = 125,00, against 100 × 0,8 = 80,00 the other
        ' way.
        f.cmdUmrechnen.PerformClick()
        Assert.Equal("125,00", f.lblErgebnisWert.Text)
        f.Close()
        h.Close()
    End Sub

End Class
