Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class SlipTests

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

    ' A month and a year whose costs add up to 0: the overall charts on screen and the printed month overview draw no pie.
    <Fact> Sub Kein_Kuchen_ohne_Kosten()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 1, "Wäsche", "0")
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuGesamt.PerformClick()
                ' Printed, the pie's centre lies in the box below the title, 30 % of the paper high, as in Kuchen_in_anderer_Waehrung.
                Dim p As PageSettings = a.prtDocAusw.DefaultPageSettings, h As Integer = p.PaperSize.Height
                Dim x As Integer = CInt(p.Margins.Left + 0.05 * (p.PaperSize.Width - p.Margins.Left - p.Margins.Right) + 0.105 * h), y As Integer = CInt(p.Margins.Top + 0.235 * h)
                Assert.Equal(0, Dunkel(Drucke(a.prtDocAusw, a.cmdDrucken)(0).Image, x - 5, y - 5, x + 5, y + 5))
                For Each zeitraum As MenuItem In {a.mnuMonat, a.mnuJahr}
                    zeitraum.PerformClick()
                    Assert.Equal(GrafikOptionen.Farbe_Hintergrund.ToArgb(), Punkt(a, 40, 50))
                Next
            End Sub)
        f.Close()
    End Sub

    ' A month of 50 entries: the printed cost list ends above the footer, 5 % of the paper height over the bottom margin, on every page.
    <Fact> Sub Kostenliste_endet_ueber_Fusszeile()
        Dim f As frmHaupt = Start("Golf")
        For i As Integer = 1 To 50
            Eintrag(f, 1, "Wartung " & i, "10")
        Next
        Optionen.Vollversion = True
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                Dim p As PageSettings = a.prtDocAusw.DefaultPageSettings, h As Integer = p.PaperSize.Height
                Dim ende As Integer = CInt(h - p.Margins.Bottom - h * 0.05)
                Dim seiten As PreviewPageInfo() = Drucke(a.prtDocAusw, a.cmdDrucken)
                Assert.Equal(3, seiten.Length)
                For i As Integer = 1 To 2
                    Assert.Equal(0, Linien(seiten(i).Image, ende + 2, seiten(i).Image.Height - 1))
                Next
            End Sub)
        f.Close()
    End Sub

    ' Rule: a cell text that wraps at three spaces gives a row four lines high, and no printed line runs past the cell.
    <Fact> Sub Umbruch_an_Leerzeichen()
        Dim b As New Bitmap(600, 300), g As Graphics = Graphics.FromImage(b), schrift As New Font("Arial", 30)
        g.Clear(Color.White)
        Dim e As New PrintPageEventArgs(g, Rectangle.Empty, Rectangle.Empty, Nothing)
        ' The cell takes "aaaa " but not "aaaa b".
        Dim breite As Single = (g.MeasureString("aaaa", schrift).Width + g.MeasureString("aaaa b", schrift).Width) / 2
        Dim text() As String = {"aaaa bbbb cccc dddd"}
        Assert.Equal(CInt(CSng(g.MeasureString("XX", schrift).Height * 4 * 1.2)), Drucken_ZeilenHoehe_Ermitteln({breite}, text, schrift, Nothing, e))
        Drucken_Zeile(0, 0, schrift, text, {breite}, False, Nothing, e)
        Assert.Equal(0, Dunkel(b, CInt(breite) + 2, 0, b.Width - 1, b.Height - 1))
    End Sub

    ' Under an English culture the driver's log opens on the month shown, its date pickers limited to that month.
    <Fact> Sub Fahrtenbuch_in_englischer_Kultur()
        Dim f As frmHaupt = Start("Golf"), grenzen As String = ""
        Dim kultur As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        f.dtpDatum.Value = New Date(2025, 3, 10)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Fahrtenbuch(f, Sub(a) grenzen = a.dtpStart.MinDate.ToString("dd.MM.yyyy ") & a.dtpEnde.MaxDate.ToString("dd.MM.yyyy"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kultur
        End Try
        f.Close()
        Assert.Equal("01.03.2025 31.03.2025", grenzen)
    End Sub

End Class
