Imports System.Drawing

' The tests of AuswertungTests that are the same in both parts.
Partial Public Class AuswertungTests

    ' Year view (full version): fuel figures across two months and the overall total with monthly average.
    <Fact> Sub Jahresauswertung()
        Dim f As frmHaupt = Start("Golf")
        f.dtpDatum.Value = New Date(2025, 3, 10)
        Eintrag(f, 0, "1500", "60", "40")
        Eintrag(f, 0, "2000", "45", "30")
        f.dtpDatum.Value = New Date(2025, 4, 10)
        Eintrag(f, 0, "2400", "54", "36")
        Eintrag(f, 1, "Inspektion", "100")
        Optionen.Vollversion = True
        Dim kraftst, gesamt As String
        Dim frei As Boolean
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick,
            Sub(a)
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

    ' Printing the month (full version) after the print dialog: the overview page, then the cost list.
    <Fact> Sub Drucken()
        Dim f As frmHaupt = Start("Golf")
        f.dtpDatum.Value = New Date(2025, 3, 10)
        Eintrag(f, 0, "1500", "60", "40")
        Eintrag(f, 0, "2000", "48", "30")
        Eintrag(f, 1, "Inspektion", "100")
        Optionen.Vollversion = True
        Dim seiten As Integer
        Im(Of frmAuswertung)(AddressOf f.mnuAuswertung.PerformClick, Sub(a) seiten = Drucke(a.prtDocAusw, a.cmdDrucken).Length)
        f.Close()
        Assert.Equal(2, seiten)
    End Sub

End Class
