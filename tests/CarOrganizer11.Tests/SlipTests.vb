Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class SlipTests

    ' Default currency USD (factor 0.8), 100 EUR fuel and 100 EUR service: month and year pies, on screen and printed, show two halves.
    <Fact> Sub Kuchen_in_anderer_Waehrung()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "100", "40")
        Eintrag(f, 1, "x", "100")
        Optionen.StdWaehrung.Name = "USD"
        Optionen.StdWaehrung.Faktor = 0.8
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuGesamt.PerformClick()
                For Each zeitraum As MenuItem In {a.mnuMonat, a.mnuJahr}
                    zeitraum.PerformClick()
                    ' On screen the pie's centre is at (40, 50) of 135 x 100 units, radius 30.
                    Halbe(Grafik(a), 40 * a.picGrafik.Width / 135, 50 * a.picGrafik.Height / 100, 30 * a.picGrafik.Width / 135)
                    ' Printed, it sits in the box below the title, 30 % of the paper high: its radius is 0.35 of that box.
                    Dim seite As Bitmap = Drucke(a.prtDocAusw, a.cmdDrucken)(0).Image, p As PageSettings = a.prtDocAusw.DefaultPageSettings, h As Integer = p.PaperSize.Height
                    Halbe(seite, p.Margins.Left + 0.05 * (p.PaperSize.Width - p.Margins.Left - p.Margins.Right) + 0.105 * h, p.Margins.Top + 0.235 * h, 0.105 * h)
                Next
            End Sub)
        f.Close()
    End Sub

    ' Yearly overall view with default currency USD (factor 0.8) and 200 EUR of costs: the total shows 250,00.
    <Fact> Sub Jahresgesamtkosten_in_anderer_Waehrung()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "100", "40")
        Eintrag(f, 1, "x", "100")
        Optionen.StdWaehrung.Name = "USD"
        Optionen.StdWaehrung.Faktor = 0.8
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuGesamt.PerformClick()
                a.mnuJahr.PerformClick()
                Assert.Equal("250,00", a.lblGesamtKostWert.Text)
                Assert.Equal("250,00", a.lblKostDurchSchnWert.Text)
            End Sub)
        f.Close()
    End Sub

    ' 20 fill-ups, the first four at 8 l/100 km: in the month and the year printout the average mark sits at 8 on the consumption scale.
    <Fact> Sub Mittelwert_Verbrauch_im_Druck()
        Dim f As frmHaupt = Start("Golf")
        For i As Integer = 0 To 19
            Eintrag(f, 0, If(i < 4, CStr(1100 + 100 * i), ""), "12", "8")
        Next
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                For Each zeitraum As MenuItem In {a.mnuMonat, a.mnuJahr}
                    zeitraum.PerformClick()
                    Dim seite As Bitmap = Drucke(a.prtDocAusw, a.cmdDrucken)(0).Image
                    ' The fuel box starts at 39 % of the paper height; the mark's middle is 43 % down it, less 8/10 of a quarter of it.
                    Dim p As PageSettings = a.prtDocAusw.DefaultPageSettings, h As Integer = p.PaperSize.Height, w As Integer = p.PaperSize.Width - p.Margins.Left - p.Margins.Right
                    Dim hoch As Double = 0.56 * h - p.Margins.Top - p.Margins.Bottom, y As Integer = CInt(p.Margins.Top + 0.39 * h + 0.23 * hoch)
                    Assert.InRange(Dunkel(seite, CInt(p.Margins.Left + 0.63 * w), y - 3, CInt(p.Margins.Left + 0.9 * w), y + 3), 10, 100000)
                Next
            End Sub)
        f.Close()
    End Sub

    ' The evaluation's options window switched to bars: the overall chart shows fuel and service bars and no pie.
    <Fact> Sub Optionen_Saeulendiagramm()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "100", "40")
        Eintrag(f, 1, "x", "100")
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuGesamt.PerformClick()
                Im(Of frmAuswertungOptionen)(AddressOf a.mnuOptionen.PerformClick,
                    Sub(o)
                        o.rdbSaeulendiagramm.Checked = True
                        o.cmdOK.PerformClick()
                    End Sub)
                ' Bars stand on y = 90 of 135 x 100 units; the fuel bar is centred at x = 33, the service bar at x = 56.
                Dim b As Bitmap = Grafik(a), sx As Double = a.picGrafik.Width / 135, sy As Double = a.picGrafik.Height / 100
                Assert.Equal(Color.Gray.ToArgb(), b.GetPixel(CInt(33 * sx), CInt(80 * sy)).ToArgb())
                Assert.Equal(Color.Green.ToArgb(), b.GetPixel(CInt(56 * sx), CInt(80 * sy)).ToArgb())
                Assert.Equal(Color.White.ToArgb(), b.GetPixel(CInt(20 * sx), CInt(40 * sy)).ToArgb())
            End Sub)
        f.Close()
    End Sub

    ' A trip from the 30th into the next month, opened in "Ändern": both pickers show its own dates.
    <Fact> Sub Fahrt_in_den_naechsten_Monat_aendern()
        Dim f As frmHaupt = Start("Golf"), daten As String = ""
        f.dtpDatum.Value = New Date(2025, 3, 10)
        Fahrtenbuch(f,
            Sub(a)
                Fahrt(a, "Bonn")
                a.dtpStart.Value = New Date(2025, 3, 30)
                a.dtpEnde.Value = New Date(2025, 4, 2)
                Fahrt(a, "Rom", "2000")
                Klicke(a.grdFahrtenbuch, 1)
                Im(Of frmFahrtenbuchAendern)(AddressOf a.cmdAendern.PerformClick, Sub(ae) daten = ae.dtpStart.Value.ToString("dd.MM.yyyy ") & ae.dtpEnde.Value.ToString("dd.MM.yyyy"))
            End Sub)
        f.Close()
        Assert.Equal("30.03.2025 02.04.2025", daten)
    End Sub

    ' "Ändern" of a trip with the end km cleared: OK keeps the window open and the trip unchanged.
    <Fact> Sub Fahrt_aendern_ohne_km()
        Dim f As frmHaupt = Start("Golf"), offen As Boolean
        Fahrtenbuch(f,
            Sub(a)
                Fahrt(a, "Bonn")
                Fahrt(a, "Rom")
                Klicke(a.grdFahrtenbuch, 1)
                Im(Of frmFahrtenbuchAendern)(AddressOf a.cmdAendern.PerformClick,
                    Sub(ae)
                        ae.txtReiseZiel.Text = "Pisa"
                        ae.txtKmEnde.Text = ""
                        ae.cmdOK.PerformClick()
                        offen = ae.Visible
                    End Sub)
            End Sub)
        f.Close()
        Assert.True(offen)
        Assert.Equal({"Rom", "1020", "10"}, {TabelleFahrtenbuch.Rows(1)(5), TabelleFahrtenbuch.Rows(1)(3), TabelleFahrtenbuch.Rows(1)(4)})
    End Sub

    ' "Ändern" of a cost entry with the amount cleared: OK keeps the window open and the entry unchanged.
    <Fact> Sub Eintrag_aendern_ohne_Betrag()
        Dim f As frmHaupt = Start("Golf"), offen As Boolean
        Eintrag(f, 1, "Inspektion", "120")
        Klicke(f.grdKosten, 0)
        Im(Of frmEintragAendern)(AddressOf f.cmdAendern.PerformClick,
            Sub(ae)
                ae.txtBemerkungen.Text = "Ölwechsel"
                ae.txtBetrag.Text = ""
                ae.cmdOK.PerformClick()
                offen = ae.Visible
            End Sub)
        Assert.True(offen)
        Assert.Equal({"Inspektion", "120,00"}, {TabelleKosten.Rows(0)(2), TabelleKosten.Rows(0)(4)})
        f.Close()
    End Sub

End Class
