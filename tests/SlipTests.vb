Imports System.Drawing
Imports System.Drawing.Printing

' The tests of SlipTests that are the same in both parts, among them the slips mended alike in both: printing the
' driver's log and the evaluation (jobs 16 and 20) and the evaluation's cost line (job 17).
Partial Public Class SlipTests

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

    ' 39 trips of two-line rows (19 fit on an upright page), printed upright and in landscape: every row is printed
    ' on the page, counted by the ruled lines of each page (less title and header lines).
    <Fact> Sub Fahrtenbuchdruck_mit_allen_Zeilen()
        Dim f As frmHaupt = Start("Golf"), zeilen As String = ""
        Fahrtenbuch(f,
            Sub(a)
                For i As Integer = 1 To 39
                    Fahrt(a, "Ziel " & i)
                Next
                For Each quer As Boolean In {False, True}
                    Dim p As PageSettings = a.prtDocHaupt.DefaultPageSettings, n As Integer = 0
                    p.Landscape = quer
                    ' Mono draws each page on an upright sheet: in landscape the page is its upper part, as high as the paper is wide.
                    Dim hoehe As Integer = If(quer, p.PaperSize.Width, p.PaperSize.Height)
                    For Each s As PreviewPageInfo In Drucke(a.prtDocHaupt, a.cmdDrucken)
                        n += Linien(s.Image, 0, hoehe - 1) - 4
                    Next
                    zeilen &= n & " "
                Next
            End Sub)
        f.Close()
        Assert.Equal("39 39 ", zeilen)
    End Sub

    ' The overview page printed in landscape: its fuel box ends 5 % of the paper height above the bottom margin,
    ' the paper height being the upright paper's width.
    <Fact> Sub Auswertung_im_Querformat()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "60", "40")
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                Dim p As PageSettings = a.prtDocAusw.DefaultPageSettings, h As Integer = p.PaperSize.Width
                p.Landscape = True
                Dim y As Integer = CInt(h - p.Margins.Bottom - h * 0.05)
                Assert.Equal(1, Linien(Drucke(a.prtDocAusw, a.cmdDrucken)(0).Image, y - 2, y + 2))
            End Sub)
        f.Close()
    End Sub

    ' A year whose December fills the first list page with its title, header and rows, so that its total no longer fits:
    ' the total is printed on a third page.
    <Fact> Sub Dezembersumme_auf_eigener_Seite()
        Dim f As frmHaupt = Start("Golf"), zeile, reihe As Single, liste As Integer
        f.dtpDatum.Value = New Date(2025, 12, 10)
        Eintrag(f, 1, "x", "1")
        Optionen.Vollversion = True
        ' The list's heights as the printout measures them in 12 pt Arial: 1.2 lines for title, header and total,
        ' 1.2 lines in whole units for a row.
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                AddHandler a.prtDocAusw.PrintPage, Sub(s, e)
                                                       Dim schrift As New Font("Arial", 12)
                                                       zeile = e.Graphics.MeasureString("X", schrift).Height * 1.2
                                                       reihe = CInt(e.Graphics.MeasureString("XX", schrift).Height * 1.2)
                                                   End Sub
                Dim p As PageSettings = a.prtDocAusw.DefaultPageSettings, h As Integer = p.PaperSize.Height
                liste = CInt(h - p.Margins.Top - CInt(h * 0.05) - h * 0.02 - p.Margins.Bottom - h * 0.05)
                Drucke(a.prtDocAusw, a.cmdDrucken)
            End Sub)
        Dim n As Integer = Int((liste - 2 * zeile) / reihe)
        Assert.InRange(liste - 2 * zeile - n * reihe, 0, zeile)
        For i As Integer = 2 To n
            Eintrag(f, 1, "x", "1")
        Next
        Dim seiten As Integer
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuJahr.PerformClick()
                seiten = Drucke(a.prtDocAusw, a.cmdDrucken).Length
            End Sub)
        f.Close()
        Assert.Equal(3, seiten)
    End Sub

    ' Two fill-ups, the first paid in a currency removed since (its cost unknown): the cost line has no segment from it to the second.
    <Fact> Sub Kostenlinie_ohne_unbekannte_Kosten()
        Dim f As frmHaupt = Start("Golf")
        InOptionen(f, AddressOf Dollar)
        Eintrag(f, 0, "1500", "60", "40")
        InOptionen(f, AddressOf OhneDollar)
        Eintrag(f, 0, "2000", "45", "30")
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                ' Points sit 2 x 119/21 units apart from x = 19.5; the second, at 1,50 per litre on a scale to 2, is at y = 67.5.
                ' The segment's middle would be at (25.2, 78.8) of 135 x 100 units.
                Dim sx As Double = a.picGrafik.Width / 135, sy As Double = a.picGrafik.Height / 100
                Assert.Equal(0, Dunkel(Grafik(a), CInt(25.2 * sx) - 3, CInt(78.8 * sy) - 3, CInt(25.2 * sx) + 3, CInt(78.8 * sy) + 3))
            End Sub)
        f.Close()
    End Sub

End Class
