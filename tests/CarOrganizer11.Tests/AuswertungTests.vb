Imports System.Drawing
Imports System.Drawing.Printing

' The evaluation window (jobs 17-20) and the fuel consumption rules it shows.
Public Class AuswertungTests

    ' A fresh folder, frmHaupt with one vehicle at 1000 km, showing the month of tag.
    Private Function Haupt(ByVal tag As Date) As frmHaupt
        HomePfad = IO.Path.Combine(NeuerOrdner(), "CarOrganizer") & IO.Path.DirectorySeparatorChar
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
        f.dtpDatum.Value = tag
        Return f
    End Function

    ' Adds an entry of category art (0 fuel, 1 service) through the main window.
    Private Sub Eintrag(ByVal f As frmHaupt, ByVal art As Integer, ByVal km As String, ByVal liter As String, ByVal betrag As String)
        f.cmbKostenarten.SelectedIndex = art
        If art = 0 Then f.txtKmStand.Text = km : f.txtKraftstMenge.Text = liter Else f.txtBemerkungen.Text = km
        f.txtBetrag.Text = betrag
        f.cmdHinzufuegen.PerformClick()
    End Sub

    ' Opens the evaluation from the main menu, runs act on it and closes it.
    Private Sub Auswertung(ByVal f As frmHaupt, ByVal act As Action(Of frmAuswertung))
        Dim fehler As Exception = Nothing
        Bei("frmAuswertung", Sub(a)
                                 Try
                                     act(a)
                                 Catch ex As Exception
                                     fehler = ex
                                 End Try
                                 a.Close()
                             End Sub)
        f.mnuAuswertung.PerformClick()
        If fehler IsNot Nothing Then Throw New Exception("in frmAuswertung", fehler)
    End Sub

    ' The labels a view shows: total, cost per litre or month, average, max, min consumption.
    Private Function Werte(ByVal a As frmAuswertung) As String
        Return String.Join(" ", a.lblGesamtKostWert.Text, a.lblKostDurchSchnWert.Text, a.lblDurchSchnVerbrWert.Text, a.lblMaxVerbrWert.Text, a.lblMinVerbrWert.Text)
    End Function

    ' The screen colour at point (x, y) of the chart's 135 x 100 units.
    Private Function Punkt(ByVal a As frmAuswertung, ByVal x As Single, ByVal y As Single) As Integer
        Dim bmp As New Bitmap(1, 1)
        Graphics.FromImage(bmp).CopyFromScreen(a.picGrafik.PointToScreen(New Point(CInt(a.picGrafik.Width * x / 135), CInt(a.picGrafik.Height * y / 100))), Point.Empty, New Size(1, 1))
        Return bmp.GetPixel(0, 0).ToArgb()
    End Function

    ' Month view: fuel figures of three fill-ups, then the overall total; the year view and printing stay off.
    <Fact> Sub Monatsauswertung()
        Dim f As frmHaupt = Haupt(New Date(2025, 3, 10))
        Eintrag(f, 0, "1500", "40", "60")
        Eintrag(f, 0, "2000", "30", "48")
        Eintrag(f, 0, "2400", "36", "54")
        Eintrag(f, 1, "Inspektion", "", "100")
        Dim kraftst, gesamt As String
        Dim gesperrt As Boolean
        Dim tanken, service As Integer
        Auswertung(f, Sub(a)
                          kraftst = Werte(a)
                          gesperrt = Not (a.mnuJahr.Enabled Or a.mnuDrucken.Enabled Or a.cmdDrucken.Enabled)
                          a.mnuGesamt.PerformClick()
                          gesamt = a.lblGesamtKostWert.Text & " " & a.lblKostDurchSchnWert.Visible
                          ' Slices run clockwise from 3 o'clock: fuel 0-223 degrees, service 223-360.
                          tanken = Punkt(a, 40, 65)
                          service = Punkt(a, 47.5, 37)
                      End Sub)
        f.Close()
        Assert.Equal("162,00 1,53 7,50 9,00 6,00", kraftst)
        Assert.Equal("262,00 False", gesamt)
        Assert.Equal(GrafikOptionen.Farbe_Saeule_Tanken.ToArgb(), tanken)
        Assert.Equal(GrafikOptionen.Farbe_Saeule_Service.ToArgb(), service)
        Assert.True(gesperrt)
    End Sub

    ' Year view (full version): fuel figures across two months and the overall total with monthly average.
    <Fact> Sub Jahresauswertung()
        Dim f As frmHaupt = Haupt(New Date(2025, 3, 10))
        Eintrag(f, 0, "1500", "40", "60")
        Eintrag(f, 0, "2000", "30", "45")
        f.dtpDatum.Value = New Date(2025, 4, 10)
        Eintrag(f, 0, "2400", "36", "54")
        Eintrag(f, 1, "Inspektion", "", "100")
        Optionen.Vollversion = True
        Dim kraftst, gesamt As String
        Dim frei As Boolean
        Auswertung(f, Sub(a)
                          frei = a.mnuJahr.Enabled And a.mnuDrucken.Enabled And a.cmdDrucken.Enabled
                          a.mnuJahr.PerformClick()
                          kraftst = Werte(a)
                          a.mnuGesamt.PerformClick()
                          gesamt = a.lblGesamtKostWert.Text & " " & a.lblKostDurchSchnWert.Text
                      End Sub)
        f.Close()
        Assert.True(frei)
        Assert.Equal("159,00 1,50 7,50 9,00 6,00", kraftst)
        Assert.Equal("259,00 129,50", gesamt)
    End Sub

    ' Chart options: OK writes colours, "show values" and bars, and the chart is redrawn with them; Cancel discards.
    <Fact> Sub Diagrammoptionen()
        Dim f As frmHaupt = Haupt(New Date(2025, 3, 10))
        Eintrag(f, 1, "Inspektion", "", "100")
        Dim vorher, nachOK, nachAbbruch As String
        Dim grund As Color
        Auswertung(f, Sub(a)
                          a.mnuGesamt.PerformClick()
                          vorher = Punkt(a, 40, 50) & " " & Punkt(a, 56, 60)
                          Bei("frmAuswertungOptionen", Sub(o)
                                                           Dim ao As frmAuswertungOptionen = o
                                                           Bei("DialogForm", Sub(d)
                                                                                 ao.dlgColAusw.Color = Color.Azure
                                                                                 d.DialogResult = DialogResult.OK
                                                                             End Sub)
                                                           ao.cmdHintergrFarbeGesamt.PerformClick()
                                                           ao.lblDiagrFarben_02.BackColor = Color.Magenta
                                                           ao.chkWerteAnzGesamt.Checked = False
                                                           ao.rdbSaeulendiagramm.Checked = True
                                                           ao.cmdOK.PerformClick()
                                                       End Sub)
                          a.mnuOptionen.PerformClick()
                          grund = a.picGrafik.BackColor
                          nachOK = Punkt(a, 40, 50) & " " & Punkt(a, 56, 60)
                          Bei("frmAuswertungOptionen", Sub(o)
                                                           Dim ao As frmAuswertungOptionen = o
                                                           ao.lblHintergrFarbeGesamtWert.BackColor = Color.Black
                                                           ao.lblDiagrFarben_02.BackColor = Color.Black
                                                           ao.rdbKreisdiagramm.Checked = True
                                                           ao.cmdAbbrechen.PerformClick()
                                                       End Sub)
                          a.mnuOptionen.PerformClick()
                          nachAbbruch = Punkt(a, 40, 50) & " " & Punkt(a, 56, 60)
                      End Sub)
        f.Close()
        ' Points (40, 50) and (56, 60): both in the green pie first, then azure ground and the magenta service bar.
        Assert.Equal(Color.Green.ToArgb() & " " & Color.Green.ToArgb(), vorher)
        Dim balken As String = Color.Azure.ToArgb() & " " & Color.Magenta.ToArgb()
        Assert.Equal(balken, nachOK)
        Assert.Equal(balken, nachAbbruch)
        Assert.Equal(Color.Azure.ToArgb(), grund.ToArgb())
        Assert.Equal(Color.Azure.ToArgb(), GrafikOptionen.Farbe_Hintergrund_Gesamt.ToArgb())
        Assert.Equal(Color.Magenta.ToArgb(), GrafikOptionen.Farbe_Saeule_Service.ToArgb())
        Assert.True(GrafikOptionen.Saeulendiagramm)
        Assert.False(GrafikOptionen.Check_WerteAnzeigen_Gesamt)
    End Sub

    ' Printing the month (full version) after the print dialog: the overview page, then the cost list.
    <Fact> Sub Drucken()
        Dim f As frmHaupt = Haupt(New Date(2025, 3, 10))
        Eintrag(f, 0, "1500", "40", "60")
        Eintrag(f, 0, "2000", "30", "48")
        Eintrag(f, 1, "Inspektion", "", "100")
        Optionen.Vollversion = True
        Dim seiten As Integer
        Auswertung(f, Sub(a)
                          Dim vorschau As New PreviewPrintController
                          a.prtDocAusw.PrintController = vorschau
                          Bei("DialogForm", Sub(d) d.DialogResult = DialogResult.OK)
                          a.cmdDrucken.PerformClick()
                          seiten = vorschau.GetPreviewPageInfo().Length
                      End Sub)
        f.Close()
        Assert.Equal(2, seiten)
    End Sub

    ' Costs, cost per litre, average, max and min of a result as the labels show them.
    Private Function Ergebnis(ByVal k As Single, ByVal p As Single, ByVal d As Single, ByVal max As Single, ByVal min As Single) As String
        Return String.Join(" ", Format(k, "0.00"), Format(p, "0.00"), Format(d, "0.00"), Format(max, "0.00"), Format(min, "0.00"))
    End Function

    ' Month rule: first fill-up from the last km of the nearest earlier month with data, a row without litres adds to the costs only, a cost of -1 gives -1.
    <Fact> Sub Kraftstoffmonatsverbrauch_Regeln()
        Optionen.StdWaehrung.Faktor = 1
        Datum = New Date(2025, 3, 15)
        Array.Clear(JahrVerbr, 0, 12)
        JahrVerbr(0).Datum = {New Date(2025, 1, 5)} : JahrVerbr(0).KmStand = {1000} : JahrVerbr(0).Liter = {20} : JahrVerbr(0).Kosten = {30}
        Dim z() As Vebrauch = New Vebrauch(3) {}
        Dim i As Integer = 0
        For Each r As Single() In {New Single() {1500, 40, 60}, New Single() {1500, 0, 20}, New Single() {2000, 30, 45}, New Single() {2400, 36, 54}}
            z(i).KmStand = CInt(r(0)) : z(i).Liter = r(1) : z(i).Kosten = r(2) : i += 1
        Next
        Dim k, p, d, max, min As Single
        Kraftstoffmonatsverbrauch(z, k, p, d, max, min)
        Assert.Equal("179,00 1,50 7,67 9,00 6,00", Ergebnis(k, p, d, max, min))
        z(2).Kosten = -1
        k = 0 : p = 0
        Kraftstoffmonatsverbrauch(z, k, p, d, max, min)
        Assert.Equal("-1,00 -1,00", Format(k, "0.00") & " " & Format(p, "0.00"))
    End Sub

    ' Year rule: months chain through the last km of the nearest earlier month with data (empty ones are passed), a cost of -1 gives -1.
    <Fact> Sub Kraftstoffjahresverbrauch_Regeln()
        Optionen.StdWaehrung.Faktor = 1
        Dim j(11) As JahresVebrauch
        j(0).Datum = {New Date(2025, 1, 5)} : j(0).KmStand = {1000} : j(0).Liter = {20} : j(0).Kosten = {30}
        j(2).Datum = {New Date(2025, 3, 5), New Date(2025, 3, 20)} : j(2).KmStand = {1500, 2000} : j(2).Liter = {40, 30} : j(2).Kosten = {60, 45}
        j(3).Datum = {New Date(2025, 4, 5)} : j(3).KmStand = {2400} : j(3).Liter = {36} : j(3).Kosten = {54}
        Dim k, p, d, max, min As Single
        Kraftstoffjahresverbrauch(j, k, p, d, max, min)
        Assert.Equal("189,00 1,50 7,67 9,00 6,00", Ergebnis(k, p, d, max, min))
        j(3).Kosten(0) = -1
        k = 0 : p = 0
        Kraftstoffjahresverbrauch(j, k, p, d, max, min)
        Assert.Equal("-1,00 -1,00", Format(k, "0.00") & " " & Format(p, "0.00"))
    End Sub

End Class
