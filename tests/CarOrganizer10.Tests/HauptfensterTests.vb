Partial Public Class HauptfensterTests

    ' Job 1: a second window reads what the first one saved: vehicle, costs, other month's overview, currency, language, remarks, log, hint flags.
    <Fact> Sub Start_zeigt_gespeicherte_Daten()
        Dim f As frmHaupt = Start("Golf")
        Dim anderer As Date = Today.AddMonths(If(Today.Month = 1, 1, -1))
        f.dtpDatum.Value = anderer
        Eintrag(f, 2, "Steuer", "30")
        f.dtpDatum.Value = Today
        Eintrag(f, 1, "Inspektion", "120")
        InOptionen(f, Sub(o)
                          Dollar(o)
                          o.cmbSprache.SelectedItem = "English"
                      End Sub)
        TabelleFahrtenbuch.Rows.Add("01.01.2020 08:00", "01.01.2020 09:00", "1000", "1050", "50", "Berlin", "Kunde", "Meier")
        HinwZeitGest = {True, True}
        f.Close()
        Fahrzeuge = Nothing : Bemerkungen = New Bemerk : Optionen = Nothing : HinwZeitGest = Nothing
        Dim f2 As New frmHaupt
        f2.Show()
        Assert.Equal("Golf", f2.cmbFahrzeuge.Text)
        Assert.Equal({"Inspektion"}, Zellen(2))
        Assert.Equal("240,00", f2.lblSummeBetrag.Text)
        Assert.Equal("USD", f2.lblSummeWaehr.Text)
        Assert.Equal("File", f2.mnuDatei.Text)
        Assert.Equal(30, JahresUebersicht(anderer.Month - 1).SummeFixKosten)
        Assert.Equal({"Inspektion"}, Bemerkungen.Service)
        Assert.Equal("Berlin", TabelleFahrtenbuch.Rows(0)(5))
        Assert.Equal({Today.Month >= 5, Today.Month >= 5}, HinwZeitGest)
        f2.Close()
    End Sub

    ' Job 2: File > Exit closes and saves; empty files in Costs and DriverLog are deleted, the month with entries stays.
    <Fact> Sub Beenden_speichert_und_loescht_leere_Dateien()
        Dim f As frmHaupt = Start("Golf")
        IO.File.WriteAllText(IO.Path.Combine("Source", "Costs", "9_Kosten_2000_1.km"), "")
        Eintrag(f, 1, "Inspektion", "120")
        f.mnuBeenden.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Contains("Inspektion", IO.File.ReadAllText(Monat("Costs", "1_Kosten_")))
        Assert.Equal({"1_JahresUebers_" & Today.Year & ".km", IO.Path.GetFileName(Monat("Costs", "1_Kosten_"))}, Dateien("Costs"))
        Assert.Empty(Dateien("DriverLog"))
        Assert.Contains("Golf", IO.File.ReadAllText(IO.Path.Combine("Source", "Fahrzeuge.km")))
        Assert.Contains("Inspektion", IO.File.ReadAllText(IO.Path.Combine("Source", "Bemerkungen.km")))
        Assert.Equal({"Bemerkungen.km", "Fahrzeuge.km", "GrafikOptionen.km", "HinwZeitGest.km", "Optionen.km", "Waehrungen.km"}, Dateien(""))
    End Sub

    ' Job 3: Enter moves km > litres > amount and adds the fuel entry; the vehicle's km follows; an empty amount adds nothing.
    <Fact> Sub Tankeintrag_mit_Enter()
        Dim f As frmHaupt = Start("Golf")
        f.cmbKostenarten.SelectedIndex = 0
        f.txtKmStand.Text = "1500"
        Taste(f.txtKmStand, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.True(f.txtKraftstMenge.Focused)
        f.txtKraftstMenge.Text = "40"
        Taste(f.txtKraftstMenge, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.True(f.txtBetrag.Focused)
        f.txtBetrag.Text = "55,5"
        Taste(f.txtBetrag, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Equal({"1500 km (40 l)"}, Zellen(2))
        Assert.Equal({"55,50"}, Zellen(3))
        Assert.Equal(1500, Fahrzeuge(0).KmStand)
        Assert.Equal("", f.txtKmStand.Text & f.txtKraftstMenge.Text & f.txtBetrag.Text)
        f.txtKmStand.Text = "1600"
        f.cmdHinzufuegen.PerformClick()
        Assert.Equal(1, TabelleKosten.Rows.Count)
        f.Close()
    End Sub

    ' Job 4: the selected entry stays after No (selection dropped) and is removed after Yes.
    <Fact> Sub Entfernen_nach_Rueckfrage()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 1, "Inspektion", "120")
        Eintrag(f, 3, "Wäsche", "8")
        Rechtsklick(f.grdKosten, 1)
        Dim text As Func(Of String) = Meldung(DialogResult.No)
        f.cmdEntfernen.PerformClick()
        Assert.Equal("Möchten Sie die selektierten Daten wirklich löschen?", text())
        Assert.Equal(2, TabelleKosten.Rows.Count)
        Assert.False(f.grdKosten.IsSelected(1))
        Rechtsklick(f.grdKosten, 1)
        Meldung(DialogResult.Yes)
        f.cmdEntfernen.PerformClick()
        Assert.Equal({"Inspektion"}, Zellen(2))
        Assert.Equal("120,00", f.lblSummeBetrag.Text)
        f.Close()
    End Sub

    ' Job 6: subtotal of the selected rows and month total, both in the default currency after it changes.
    <Fact> Sub Zwischensumme_und_Summe_in_Standardwaehrung()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 1, "Inspektion", "100")
        Eintrag(f, 3, "Wäsche", "20,5")
        Eintrag(f, 2, "Steuer", "30")
        Assert.Equal("150,50", f.lblSummeBetrag.Text)
        Rechtsklick(f.grdKosten, 1)
        Rechtsklick(f.grdKosten, 2)
        Assert.Equal("120,50", f.lblZwischenSummeBetrag.Text)
        InOptionen(f, AddressOf Dollar)
        Eintrag(f, 1, "Öl", "10")
        Assert.Equal("USD", f.lblSummeWaehr.Text)
        Assert.Equal("311,00", f.lblSummeBetrag.Text)
        Rechtsklick(f.grdKosten, 1)
        Assert.Equal("200,00", f.lblZwischenSummeBetrag.Text)
        f.Close()
    End Sub

    ' Rules: an entry whose currency was removed makes Berechne_Summe, GesamtSumme, ZwischenSumme and the overview give -1 ("Fehler").
    <Fact> Sub Unbekannte_Waehrung_gibt_Fehler()
        Dim f As frmHaupt = Start("Golf")
        InOptionen(f, AddressOf Dollar)
        Eintrag(f, 1, "Inspektion", "100")
        InOptionen(f, AddressOf OhneDollar)
        Assert.Equal("Fehler", f.lblSummeBetrag.Text)
        Rechtsklick(f.grdKosten, 0)
        Assert.Equal("Fehler", f.lblZwischenSummeBetrag.Text)
        Assert.Equal(-1, MonatsUebersicht.SummeService)
        Dim s As Single = 5
        Berechne_Summe(s, 10, "USD")
        Assert.Equal(-1, s)
        f.Close()
    End Sub

    ' Job 9: fuel shows km and litres, other categories the remarks box; remarks are offered per category while typing, not when the option is off.
    <Fact> Sub Kostenart_und_Bemerkungsvorschlag()
        Dim f As frmHaupt = Start("Golf")
        f.cmbKostenarten.SelectedIndex = 0
        Assert.Equal({True, True, False}, {f.txtKmStand.Visible, f.txtKraftstMenge.Visible, f.txtBemerkungen.Visible})
        f.cmbKostenarten.SelectedIndex = 1
        Assert.Equal({False, False, True}, {f.txtKmStand.Visible, f.txtKraftstMenge.Visible, f.txtBemerkungen.Visible})
        Eintrag(f, 1, "Ölwechsel", "80")
        Dim tippe As Func(Of Integer, String) = Function(art As Integer) As String
                                                    f.cmbKostenarten.SelectedIndex = art
                                                    f.txtBemerkungen.Text = "Öl"
                                                    Taste(f.txtBemerkungen, "OnKeyUp", New KeyEventArgs(Keys.L))
                                                    Return f.txtBemerkungen.Text
                                                End Function
        Assert.Equal("Öl", tippe(3))
        Assert.Equal("Ölwechsel", tippe(1))
        Assert.Equal({2, 7}, {f.txtBemerkungen.SelectionStart, f.txtBemerkungen.SelectionLength})
        InOptionen(f, Sub(o) o.chkBemSpeichern.Checked = False)
        Assert.Equal("Öl", tippe(1))
        f.Close()
    End Sub

    ' Job 10: mdlHinweise reads Today, so only today's branch runs: in its season (winter 15-31 Oct, summer May) the hint shows once and "show at start" off is kept; otherwise none shows.
    <Fact> Sub Reifenhinweis_beim_Start()
        Dim winter As Boolean = Today.Month = 10 And Today.Day >= 15, sommer As Boolean = Today.Month = 5
        Dim texte As New Collections.Generic.List(Of String)
        If winter Or sommer Then Bei("frmHinweise", Sub(h)
                                                        Dim d As frmHinweise = h
                                                        texte.Add(d.lblHinweisText.Text)
                                                        d.chkHinweiseAnzeigen.Checked = False
                                                        d.cmdOK.PerformClick()
                                                    End Sub)
        Dim f As frmHaupt = Start()
        Hinweise_Anzeigen()
        Assert.Equal(If(winter Or sommer, 1, 0), texte.Count)
        Assert.All(texte, Sub(t) Assert.Contains(If(winter, "Winterreifen", "Sommerreifen"), t))
        Assert.Equal({winter, sommer}, HinwZeitGest)
        Assert.Equal(Not (winter Or sommer), Optionen.HinwAnz)
        f.Close()
        Assert.Equal({CStr(winter), CStr(sommer)}, IO.File.ReadAllLines(IO.Path.Combine("Source", "HinwZeitGest.km")))
    End Sub

    ' Issue 4: a vehicle removed in the options loses its Costs and DriverLog files after OK; an emptied month leaves no file after close.
    <Fact> Sub Entferntes_Fahrzeug_und_leerer_Monat_ohne_Dateien()
        Dim f As frmHaupt = Start("Golf", "Polo")
        Eintrag(f, 1, "Inspektion", "120")
        f.cmbFahrzeuge.SelectedItem = "Polo"
        Eintrag(f, 3, "Wäsche", "8")
        f.cmbFahrzeuge.SelectedItem = "Golf"
        f.cmbFahrzeuge.SelectedItem = "Polo"
        Assert.True(IO.File.Exists(Monat("Costs", "1_Kosten_")))
        Assert.True(IO.File.Exists(Monat("DriverLog", "1_Fahrtenbuch_")))
        Assert.True(IO.File.Exists(Monat("Costs", "2_Kosten_")))
        Rechtsklick(f.grdKosten, 0)
        Meldung(DialogResult.Yes)
        f.cmdEntfernen.PerformClick()
        Assert.Empty(Zellen(2))
        InOptionen(f, Sub(o)
                          o.lstFzg.SelectedIndex = 0
                          Meldung(DialogResult.Yes)
                          o.cmdFzgEntfernen.PerformClick()
                      End Sub)
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine("Source", "Costs"), "1_*"))
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine("Source", "DriverLog"), "1_*"))
        f.Close()
        Assert.Empty(Dateien("Costs"))
        Assert.Empty(Dateien("DriverLog"))
    End Sub

End Class
