Imports System.Drawing

' The evaluation window (jobs 17-20) and the fuel consumption rules it shows.
Partial Public Class AuswertungTests

    ' Month view: fuel figures of three fill-ups, then the overall total; the year view and printing stay off.
    <Fact> Sub Monatsauswertung()
        Dim f As frmHaupt = Start("Golf")
        f.dtpDatum.Value = New Date(2025, 3, 10)
        Eintrag(f, 0, "1500", "60", "40")
        Eintrag(f, 0, "2000", "48", "30")
        Eintrag(f, 0, "2400", "54", "36")
        Eintrag(f, 1, "Inspektion", "100")
        Dim kraftst, gesamt As String
        Dim gesperrt As Boolean
        Dim tanken, service As Integer
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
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

    ' Chart options: OK writes colours, "show values" and bars, and the chart is redrawn with them; Cancel discards.
    <Fact> Sub Diagrammoptionen()
        Dim f As frmHaupt = Start("Golf")
        f.dtpDatum.Value = New Date(2025, 3, 10)
        Eintrag(f, 1, "Inspektion", "100")
        Dim vorher, nachOK, nachAbbruch As String
        Dim grund As Color
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
                a.mnuGesamt.PerformClick()
                vorher = Punkt(a, 40, 50) & " " & Punkt(a, 56, 60)
                Im(Of frmAuswertungOptionen)(AddressOf a.mnuOptionen.PerformClick,
                    Sub(ao)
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
                grund = a.picGrafik.BackColor
                nachOK = Punkt(a, 40, 50) & " " & Punkt(a, 56, 60)
                Im(Of frmAuswertungOptionen)(AddressOf a.mnuOptionen.PerformClick,
                    Sub(ao)
                        ao.lblHintergrFarbeGesamtWert.BackColor = Color.Black
                        ao.lblDiagrFarben_02.BackColor = Color.Black
                        ao.rdbKreisdiagramm.Checked = True
                        ao.cmdAbbrechen.PerformClick()
                    End Sub)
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
