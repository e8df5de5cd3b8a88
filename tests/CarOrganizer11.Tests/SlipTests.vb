Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO

Public Class SlipTests

    ' A fresh data folder, a vehicle added through the options and the given costs ("type|km|litres|amount") entered in the main window.
    Private Function Haupt(ByVal ParamArray kosten() As String) As frmHaupt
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
        For Each k As String In kosten
            Dim t() As String = k.Split("|"c)
            f.cmbKostenarten.SelectedIndex = CInt(t(0))
            If t(0) = "0" Then f.txtKmStand.Text = t(1) : f.txtKraftstMenge.Text = t(2) Else f.txtBemerkungen.Text = "x"
            f.txtBetrag.Text = t(3)
            f.cmdHinzufuegen.PerformClick()
        Next
        Optionen.HinwFahrtBuchAnz = False
        Return f
    End Function

    ' Runs action on the dialog of type T that oeffnen opens, then closes it; a failed check is passed on.
    Private Sub Im(Of T As Form)(ByVal oeffnen As Action, ByVal action As Action(Of T))
        Dim fehler As Exception = Nothing
        Bei(GetType(T).Name, Sub(d)
                                 Try
                                     action(CType(d, T))
                                 Catch ex As Exception
                                     fehler = ex
                                 End Try
                                 d.Close()
                             End Sub)
        oeffnen()
        If fehler IsNot Nothing Then Throw fehler
    End Sub

    ' Prints through the form's print button into page images, answering the print dialog with OK.
    Private Function Drucke(ByVal doc As PrintDocument, ByVal knopf As Button) As PreviewPageInfo()
        Dim v As New PreviewPrintController
        doc.PrintController = v
        Bei("DialogForm", Sub(d) d.AcceptButton.PerformClick())
        knopf.PerformClick()
        Return v.GetPreviewPageInfo()
    End Function

    ' What the screen shows of the evaluation's chart box, with the window moved fully onto the screen and redrawn.
    Private Function Grafik(ByVal a As frmAuswertung) As Bitmap
        a.Location = Point.Empty
        Application.DoEvents()
        a.Refresh()
        Dim r As Rectangle = a.picGrafik.RectangleToScreen(a.picGrafik.ClientRectangle)
        Grafik = New Bitmap(r.Width, r.Height)
        Graphics.FromImage(Grafik).CopyFromScreen(r.Location, Point.Empty, r.Size)
    End Function

    ' Checks a pie of equal fuel and service parts centred at (x, y) with radius r: fuel (gray) fills 0-180° clockwise from 3 o'clock, service (green) 180-360°.
    Private Sub Halbe(ByVal b As Bitmap, ByVal x As Double, ByVal y As Double, ByVal r As Double)
        Assert.Equal(Color.Gray.ToArgb(), b.GetPixel(CInt(x + r * 0.35), CInt(y + r * 0.35)).ToArgb())
        Assert.Equal(Color.Green.ToArgb(), b.GetPixel(CInt(x - r * 0.47), CInt(y - r * 0.17)).ToArgb())
    End Sub

    ' The number of dark pixels in a rectangle of an image.
    Private Function Dunkel(ByVal b As Bitmap, ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer) As Integer
        For x As Integer = x0 To x1
            For y As Integer = y0 To y1
                If b.GetPixel(x, y).GetBrightness() < 0.3 Then Dunkel += 1
            Next
        Next
    End Function

    ' Enters a trip on the 10th of the month, 10:00 to 11:00, 10 km on from the last reading.
    Private Sub Fahrt(ByVal a As frmFahrtenbuch, ByVal ziel As String)
        a.dtpStart.Value = New Date(Datum.Year, Datum.Month, 10)
        a.dtpEnde.Value = a.dtpStart.Value
        a.txtStartZeit.Text = "10:00"
        a.txtEndeZeit.Text = "11:00"
        a.txtKmEnde.Text = CStr(CInt(a.txtKmStart.Text) + 10)
        a.txtReiseZiel.Text = ziel
        a.cmdHinzufuegen.PerformClick()
    End Sub

    ' Default currency USD (factor 0.8), 100 EUR fuel and 100 EUR service: month and year pies, on screen and printed, show two halves.
    <Fact> Sub Kuchen_in_anderer_Waehrung()
        Dim f As frmHaupt = Haupt("0|1500|40|100", "1||0|100")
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
        Dim f As frmHaupt = Haupt("0|1500|40|100", "1||0|100")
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

    ' Fuel view, then overall view, then fuel view again: the cost-per-litre row is shown again.
    <Fact> Sub Kosten_pro_Liter_nach_Gesamtuebersicht()
        Dim f As frmHaupt = Haupt("0|1500|40|60")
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
        Dim f As frmHaupt = Haupt("0|1500|40|60")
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

    ' 20 fill-ups, the first four at 8 l/100 km: in the month and the year printout the average mark sits at 8 on the consumption scale.
    <Fact> Sub Mittelwert_Verbrauch_im_Druck()
        Dim k As New List(Of String)
        For i As Integer = 0 To 19
            k.Add("0|" & If(i < 4, CStr(1100 + 100 * i), "") & "|8|12")
        Next
        Dim f As frmHaupt = Haupt(k.ToArray())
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
        Dim f As frmHaupt = Haupt("0|1500|40|100", "1||0|100")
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

    ' 39 trips of two-line rows (19 fit on a page): every row is printed, counted by the ruled lines of each page.
    <Fact> Sub Fahrtenbuchdruck_mit_allen_Zeilen()
        Dim f As frmHaupt = Haupt(), zeilen As Integer
        Im(Of frmFahrtenbuch)(AddressOf f.mnuFahrtenbuch.PerformClick,
            Sub(a)
                For i As Integer = 1 To 39
                    Fahrt(a, "Ziel " & i)
                Next
                Dim p As PageSettings = a.prtDocHaupt.DefaultPageSettings
                For Each s As PreviewPageInfo In Drucke(a.prtDocHaupt, a.cmdDrucken)
                    ' A line is a pixel row dark across the whole table: title box (2), header (2) and one per row.
                    Dim b As Bitmap = s.Image, vorher As Boolean = False
                    For y As Integer = 0 To b.Height - 1
                        Dim voll As Boolean = True
                        For x As Integer = p.Margins.Left + 2 To p.PaperSize.Width - p.Margins.Right - 2 Step 20
                            voll = voll And b.GetPixel(x, y).GetBrightness() < 0.3
                        Next
                        If voll And Not vorher Then zeilen += 1
                        vorher = voll
                    Next
                    zeilen -= 4
                Next
            End Sub)
        f.Close()
        Assert.Equal(39, zeilen)
    End Sub

    ' A month with one trip; three trips added later with nothing selected stay in the order added.
    <Fact> Sub Fahrten_in_Reihenfolge()
        Dim f As frmHaupt = Haupt(), ziele As String = ""
        Im(Of frmFahrtenbuch)(AddressOf f.mnuFahrtenbuch.PerformClick, Sub(a) Fahrt(a, "A"))
        Im(Of frmFahrtenbuch)(AddressOf f.mnuFahrtenbuch.PerformClick,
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
