Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing

Public Class SlipTests

    ' Default currency USD (factor 0.8), 100 EUR fuel and 100 EUR service: the month pie on screen shows two halves.
    <Fact> Sub Kuchen_in_anderer_Waehrung()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "100", "40")
        Eintrag(f, 1, "x", "100")
        Optionen.StdWaehrung.Name = "USD"
        Optionen.StdWaehrung.Faktor = 0.8
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuGesamt.PerformClick()
                ' The pie's centre is at (40, 50) of 135 x 100 units, radius 30.
                Halbe(Grafik(a), 40 * a.picGrafik.Width / 135, 50 * a.picGrafik.Height / 100, 30 * a.picGrafik.Width / 135)
            End Sub)
        f.Close()
    End Sub

    ' Fuel view, then overall view, then fuel view again: the cost-per-litre row is shown again.
    <Fact> Sub Kosten_pro_Liter_nach_Gesamtuebersicht()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "60", "40")
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuGesamt.PerformClick()
                a.mnuKraftstVerbr.PerformClick()
                Assert.True(a.lblKostDurchSchn.Visible And a.lblKostDurchSchnWert.Visible And a.lblKostDurchSchnWaehr.Visible)
                Assert.Equal("1,50", a.lblKostDurchSchnWert.Text)
            End Sub)
        f.Close()
    End Sub

    ' Prints the yearly overview twice from one evaluation window: both jobs end after the same two pages.
    <Fact> Sub Zweiter_Jahresdruck_endet()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "60", "40")
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuJahr.PerformClick()
                Dim n As Integer
                AddHandler a.prtDocAusw.PrintPage, Sub(s, e)
                                                       n += 1
                                                       If n > 20 Then e.HasMorePages = False
                                                   End Sub
                Assert.Equal(2, Drucke(a.prtDocAusw, a.cmdDrucken).Length)
                Assert.Equal(2, Drucke(a.prtDocAusw, a.cmdDrucken).Length)
            End Sub)
        f.Close()
    End Sub

    ' 20 fill-ups, the first four at 8 l/100 km: the printed average mark sits at 8 on the consumption scale.
    <Fact> Sub Mittelwert_Verbrauch_im_Druck()
        Dim f As frmHaupt = Start("Golf")
        For i As Integer = 0 To 19
            Eintrag(f, 0, If(i < 4, CStr(1100 + 100 * i), ""), "12", "8")
        Next
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                Dim seite As Bitmap = Drucke(a.prtDocAusw, a.cmdDrucken)(0).Image
                ' The fuel box starts at 39 % of the paper height; the mark's middle is 43 % down it, less 8/10 of a quarter of it.
                Dim p As PageSettings = a.prtDocAusw.DefaultPageSettings, h As Integer = p.PaperSize.Height, w As Integer = p.PaperSize.Width - p.Margins.Left - p.Margins.Right
                Dim hoch As Double = 0.56 * h - p.Margins.Top - p.Margins.Bottom, y As Integer = CInt(p.Margins.Top + 0.39 * h + 0.23 * hoch)
                Assert.InRange(Dunkel(seite, CInt(p.Margins.Left + 0.63 * w), y - 3, CInt(p.Margins.Left + 0.9 * w), y + 3), 10, 100000)
            End Sub)
        f.Close()
    End Sub

    ' 39 trips of two-line rows (19 fit on a page): every row is printed, counted by the ruled lines of each page.
    <Fact> Sub Fahrtenbuchdruck_mit_allen_Zeilen()
        Dim f As frmHaupt = Start("Golf"), zeilen As Integer
        Fahrtenbuch(f,
            Sub(a)
                For i As Integer = 1 To 39
                    Fahrt(a, "Ziel " & i)
                Next
                For Each s As PreviewPageInfo In Drucke(a.prtDocHaupt, a.cmdDrucken)
                    zeilen += TestUtil.Zeilen(s.Image)
                Next
            End Sub)
        f.Close()
        Assert.Equal(39, zeilen)
    End Sub

    ' A month with one trip; three trips added later with nothing selected stay in the order added.
    <Fact> Sub Fahrten_in_Reihenfolge()
        Dim f As frmHaupt = Start("Golf"), ziele As String = ""
        Fahrtenbuch(f, Sub(a) Fahrt(a, "A"))
        Fahrtenbuch(f,
            Sub(a)
                For Each z As String In {"B", "C", "D"}
                    Fahrt(a, z)
                Next
            End Sub)
        For Each r As DataRow In TabelleFahrtenbuch.Rows
            ziele &= r(5)
        Next
        f.Close()
        Assert.Equal("ABCD", ziele)
    End Sub

End Class
