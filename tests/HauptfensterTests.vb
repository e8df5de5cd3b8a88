' The tests of HauptfensterTests that are the same in both parts.
Partial Public Class HauptfensterTests

    ' Job 3: service, fixed costs and miscellaneous take remark and amount; without a vehicle a message comes and nothing is added.
    <Fact> Sub Eintraege_mit_Bemerkung_und_ohne_Fahrzeug()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 3, "Wäsche", "8")
        Eintrag(f, 2, "Steuer", "30")
        Eintrag(f, 1, "Inspektion", "120")
        Assert.Equal({"Fixe Kosten", "Service", "Sonstiges"}, Zellen(0))
        Assert.Equal({"Steuer", "Inspektion", "Wäsche"}, Zellen(2))
        Assert.Equal({"30,00", "120,00", "8,00"}, Zellen(3))
        Assert.Equal(1000, Fahrzeuge(0).KmStand)
        f.Close()
        f = Start()
        Dim text As Func(Of String) = Meldung(DialogResult.OK)
        Eintrag(f, 1, "Inspektion", "120")
        Assert.Equal("Bitte wählen Sie ein Fahrzeug für diese Eingabe aus!", text())
        Assert.Equal(0, TabelleKosten.Rows.Count)
        f.Close()
    End Sub

    ' Rule: Uebersichten_Aktualisieren sums the month per category in EUR (German and English names) and lists fuel entries, empty km as 0; an empty month is reset.
    <Fact> Sub Uebersichten_nach_Kostenart()
        Datum = New Date(2020, 3, 10)
        ReDim Waehrung(1)
        Waehrung(0).Name = "EUR" : Waehrung(0).Faktor = 1
        Waehrung(1).Name = "USD" : Waehrung(1).Faktor = 0.5
        TabelleKosten = New Data.DataTable()
        For i As Integer = 0 To 5
            TabelleKosten.Columns.Add()
        Next
        For Each r As String() In {({"Tanken", "10000", "40", "60", "EUR"}), ({"Fuel", "", "30", "40", "USD"}), ({"Service", "x", "#", "100", "USD"}),
                                    ({"Fix costs", "x", "#", "30", "EUR"}), ({"Fixe Kosten", "x", "#", "5", "EUR"}), ({"Sonstiges", "x", "#", "8", "EUR"})}
            TabelleKosten.Rows.Add(r(0), "10.03.2020", r(1), r(2), r(3), r(4))
        Next
        Uebersichten_Aktualisieren()
        Dim m As Uebers = JahresUebersicht(2)
        Assert.Equal({80.0F, 50, 35, 8}, {m.SummeTanken, m.SummeService, m.SummeFixKosten, m.SummeSonstiges})
        Assert.Equal(m, MonatsUebersicht)
        Assert.Equal({10000, 0}, JahrVerbr(2).KmStand)
        Assert.Equal({40.0F, 30}, JahrVerbr(2).Liter)
        Assert.Equal({60.0F, 20}, JahrVerbr(2).Kosten)
        TabelleKosten.Rows.Clear()
        Uebersichten_Aktualisieren()
        Assert.Equal(0, JahresUebersicht(2).SummeTanken)
        Assert.Null(JahrVerbr(2).Datum)
    End Sub

    ' Job 7: another month in the date picker saves the old month and loads the new one; coming back shows the old entries.
    <Fact> Sub Anderer_Monat_speichert_und_laedt()
        Dim f As frmHaupt = Start("Golf")
        Dim anderer As Date = Today.AddMonths(If(Today.Month = 1, 1, -1))
        Eintrag(f, 1, "Inspektion", "120")
        f.dtpDatum.Value = anderer
        Assert.Contains("Inspektion", IO.File.ReadAllText(Monat("Costs", "1_Kosten_")))
        Assert.Empty(Zellen(2))
        Eintrag(f, 3, "Wäsche", "8")
        Assert.Equal(anderer.Date, CDate(TabelleKosten.Rows(0)(1)))
        f.dtpDatum.Value = Today
        Assert.Equal({"Inspektion"}, Zellen(2))
        Assert.Equal(8, JahresUebersicht(anderer.Month - 1).SummeSonstiges)
        f.Close()
    End Sub

    ' Job 8: another vehicle in the combo saves the shown one's entries and loads its own.
    <Fact> Sub Anderes_Fahrzeug_speichert_und_laedt()
        Dim f As frmHaupt = Start("Golf", "Polo")
        Eintrag(f, 1, "Inspektion", "120")
        f.cmbFahrzeuge.SelectedItem = "Polo"
        Assert.Equal(2, Optionen.DefFzgID)
        Assert.Contains("Inspektion", IO.File.ReadAllText(Monat("Costs", "1_Kosten_")))
        Assert.Empty(Zellen(2))
        Eintrag(f, 3, "Wäsche", "8")
        f.cmbFahrzeuge.SelectedItem = "Golf"
        Assert.Equal({"Inspektion"}, Zellen(2))
        f.cmbFahrzeuge.SelectedItem = "Polo"
        Assert.Equal({"Wäsche"}, Zellen(2))
        f.Close()
    End Sub

    ' A vehicle removed in cancelled options keeps its files at the next OK.
    <Fact> Sub Abgebrochenes_Entfernen_behaelt_Dateien()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 1, "Inspektion", "120")
        InOptionen(f, Sub(o)
                          o.lstFzg.SelectedIndex = 0
                          Meldung(DialogResult.Yes)
                          o.cmdFzgEntfernen.PerformClick()
                      End Sub, False)
        InOptionen(f, Sub(o)
                      End Sub)
        Assert.True(IO.File.Exists(Monat("Costs", "1_Kosten_")))
        f.Close()
    End Sub

End Class
