Imports System.IO

''' <summary>
''' Every test calls NeuerOrdner and Create_Ordner first, then works through shared globals such as
''' Optionen, Datum and the tables; Write_ routines save them under HomePfad and Read_ routines
''' overwrite them, and the missing-files test relies on that setup leaving no earlier file behind.
''' </summary>
Public Class DateiTests

    ' Options, chart options, currencies (binary, EUR not stored) and hint flags come back as written.
    <Fact> Sub Einstellungen_Rundlauf()
        NeuerOrdner() : Create_Ordner()
        Optionen = New StdEinst With {.DefFzgID = 4, .Sprache = "English", .BemSpeichern = False, .HinwAnz = True, .HinwFahrtBuchAnz = False, .Vollversion = True}
        Optionen.StdWaehrung = New Waehr With {.Name = "USD", .Faktor = 0.75F, .Datum = #3/2/2020#}
        ' o keeps the written options for comparison after Optionen is cleared below; g and w do
        ' the same for the chart options and currencies.
        Dim o As StdEinst = Optionen
        GrafikOptionen = New GrafikEinst With {.Farbe_Hintergrund_Kraftst = Drawing.Color.FromArgb(1, 2, 3), .Farbe_Saeule_KraftstVerbr = Drawing.Color.FromArgb(4, 5, 6),
            .Farbe_Linie_Mittelwert = Drawing.Color.FromArgb(7, 8, 9), .Farbe_Linie_KraftstKosten = Drawing.Color.FromArgb(10, 11, 12), .Check_WerteAnzeigen_Kraftst = True,
            .Farbe_Hintergrund_Gesamt = Drawing.Color.FromArgb(22, 23, 24), .Farbe_Saeule_Tanken = Drawing.Color.FromArgb(25, 26, 27), .Farbe_Saeule_Service = Drawing.Color.FromArgb(13, 14, 15),
            .Farbe_Saeule_FixeKosten = Drawing.Color.FromArgb(16, 17, 18), .Farbe_Saeule_Sonstiges = Drawing.Color.FromArgb(19, 20, 21), .Check_WerteAnzeigen_Gesamt = False, .Saeulendiagramm = True}
        Dim g As GrafikEinst = GrafikOptionen
        ' EUR gets no Datum here; since EUR is not stored, the reader rebuilds it with Today, so
        ' the expected array puts Today in the EUR entry while USD and CHF keep their dates from
        ' the file.
        Waehrung = {New Waehr With {.Name = "EUR", .Faktor = 1}, New Waehr With {.Name = "USD", .Faktor = 0.75F, .Datum = #3/2/2020#}, New Waehr With {.Name = "CHF", .Faktor = 0.6F, .Datum = #4/5/2021#}}
        Dim w() As Waehr = Waehrung
        HinwZeitGest = {True, False}
        Write_Optionen() : Write_GrafikOptionen() : Write_Waehrungen() : Write_HinwZeitGest()
        ' Each global is set to Nothing, and the flags to the opposite values, so the asserts pass
        ' only if the readers really fill them from the files.
        Optionen = Nothing : GrafikOptionen = Nothing : Waehrung = Nothing : HinwZeitGest = {False, True}
        Read_Optionen() : Read_GrafikOptionen() : Read_Waehrungen() : Read_HinwZeitGest()
        Assert.Equal(o, Optionen)
        Assert.Equal(g, GrafikOptionen)
        Assert.Equal(New Waehr() {New Waehr With {.Name = "EUR", .Faktor = 1, .Datum = Today}, w(1), w(2)}, Waehrung)
        Assert.Equal("True" & vbLf & "False" & vbLf, Text(HomePfad, "Preferences", "HinwZeitGest.km"))
        ' The file still holds True, but reading does not hand the first flag back as stored: it
        ' comes back True only from May onward, so from January to April this expects False; the
        ' stored False stays False.
        Assert.Equal({Today.Month >= 5, False}, HinwZeitGest)
    End Sub

    ' The vehicle list is five lines per vehicle closed by "#", and reads back in order.
    <Fact> Sub Fahrzeugliste_Rundlauf()
        NeuerOrdner() : Create_Ordner()
        ' DefFzgID matches the first vehicle's ID, so the final check shows that Read_FzgListe
        ' keeps it; without the file it becomes -1, as the missing-files test shows.
        Optionen.DefFzgID = 7
        Fahrzeuge = {New Fzg With {.Name = "Golf", .Kraftstoff = "Diesel", .KmStand = 1000, .Baujahr = 2005, .ID = 7},
                     New Fzg With {.Name = "Polo", .Kraftstoff = "Super", .KmStand = 20, .Baujahr = 2019, .ID = 9}}
        Dim f() As Fzg = Fahrzeuge
        Write_FzgListe()
        Fahrzeuge = Nothing
        Read_FzgListe()
        ' Worked layout: name, fuel, km, year and ID for Golf, then the same five lines for Polo,
        ' with a single "#" after the last vehicle rather than one per vehicle.
        Assert.Equal("Golf" & vbLf & "Diesel" & vbLf & "1000" & vbLf & "2005" & vbLf & "7" & vbLf & "Polo" & vbLf & "Super" & vbLf & "20" & vbLf & "2019" & vbLf & "9" & vbLf & "#" & vbLf, Text(HomePfad, "Preferences", "Fahrzeuge.km"))
        Assert.Equal(f, Fahrzeuge)
        Assert.Equal(7, Optionen.DefFzgID)
    End Sub

    ' A cost record is "$", type, date, remark lines up to "#", remark 2, amount, currency; a remark
    ' over several lines is joined with "; " and saved on one line; Read_TempKosten reads the same.
    <Fact> Sub Kosten_Rundlauf_mit_mehrzeiliger_Bemerkung()
        NeuerOrdner() : Create_Ordner()
        ' Vehicle ID 3 and March 2020 pick the month file 3_Kosten_2020_3.km, with the month
        ' written without a leading zero.
        Optionen.DefFzgID = 3 : Datum = #3/15/2020#
        Dim datei As String = Path.Combine(HomePfad, "Costs", "3_Kosten_2020_3.km")
        ' The file is written by hand in raw form: the Service remark spans two lines up to the
        ' first "#", its remark 2 is "#" and its amount "12,5"; the Tanken record puts 1500 and 40
        ' in the two remark places.
        File.WriteAllText(datei, "$" & vbLf & "Service" & vbLf & "14.03.2020" & vbLf & "Öl" & vbLf & "Filter" & vbLf & "#" & vbLf & "#" & vbLf & "12,5" & vbLf & "EUR" & vbLf &
                                 "$" & vbLf & "Tanken" & vbLf & "15.03.2020" & vbLf & "1500" & vbLf & "#" & vbLf & "40" & vbLf & "55" & vbLf & "USD" & vbLf)
        Read_Kosten()
        Write_Kosten()
        TabelleKosten = Nothing
        Read_Kosten()
        Assert.Contains("$" & vbLf & "Service" & vbLf & "14.03.2020", Text(datei))
        ' After the rewrite the two remark lines are joined into "Öl; Filter" on one line, and
        ' amounts get two decimals with a comma: 12,5 becomes 12,50 and 55 becomes 55,00.
        Assert.Contains(vbLf & "Öl; Filter" & vbLf & "#" & vbLf & "#" & vbLf & "12,50" & vbLf & "EUR" & vbLf & "$" & vbLf & "Tanken", Text(datei))
        Assert.Equal(2, TabelleKosten.Rows.Count)
        Dim a As DataRow = TabelleKosten.Rows(0), b As DataRow = TabelleKosten.Rows(1)
        ' Columns: 0 cost type, 1 date, 2 remark, 3 remark 2, 4 amount text, 5 currency.
        Assert.Equal(New Object() {"Service", "Öl; Filter", "#", "12,50", "EUR"}, {a(0), a(2), a(3), a(4), a(5)})
        Assert.Equal(New Object() {"Tanken", "1500", "40", "55,00", "USD"}, {b(0), b(2), b(3), b(4), b(5)})
        ' The date text 15.03.2020 is read day first, so the second row converts back to 15 March
        ' 2020.
        Assert.Equal(#3/15/2020#, CDate(TabelleKosten.Rows(1)(1)))
        Dim t As DataTable = Nothing, da As Boolean
        ' Read_TempKosten fills its own table from an explicit path and sets the flag True when
        ' the file was found.
        Read_TempKosten(t, HomePfad & "\Costs\3_Kosten_2020_3.km", da)
        Assert.True(da)
        Assert.Equal("Öl; Filter", t.Rows(0)(2))
    End Sub

    ' The year overview (12 blocks of 4 sums) and fuel records (entries, "$" after each of 12
    ' months) read back; an all-zero or empty year leaves an empty file.
    <Fact> Sub Jahresdateien_Rundlauf()
        NeuerOrdner() : Create_Ordner()
        Optionen.DefFzgID = 2 : Datum = #6/1/2021#
        For i As Integer = 0 To 11
            ' Month i gets i + 0,5 for fuel, 2i for service, 3i for fixed costs and 100 + i for
            ' other costs, so month 0 writes 0,5, 0, 0, 100 and month 1 starts with 1,5.
            JahresUebersicht(i) = New Uebers With {.SummeTanken = i + 0.5F, .SummeService = i * 2, .SummeFixKosten = i * 3, .SummeSonstiges = 100 + i}
            JahrVerbr(i) = Nothing
        Next
        Dim u() As Uebers = CType(JahresUebersicht.Clone(), Uebers())
        JahrVerbr(2) = New JahresVebrauch With {.Datum = {#3/1/2021#, #3/20/2021#}, .KmStand = {1000, 1500}, .Liter = {40.5F, 35}, .Kosten = {55.25F, 50}}
        JahrVerbr(11) = New JahresVebrauch With {.Datum = {#12/24/2021#}, .KmStand = {2000}, .Liter = {30}, .Kosten = {45}}
        Dim v() As JahresVebrauch = CType(JahrVerbr.Clone(), JahresVebrauch())
        Write_JahresUebersGesamt() : Write_Jahresverbrauch()
        For i As Integer = 0 To 11
            ' Every month gets a stray date, so the reader must reset months without entries, as
            ' month 0 shows.
            JahresUebersicht(i) = Nothing : JahrVerbr(i).Datum = {Today}
        Next
        Read_JahresUebersGesamt() : Read_JahresVerbrauch()
        Assert.Equal(u, JahresUebersicht)
        Assert.Null(JahrVerbr(0).Datum)
        For Each i As Integer In {2, 11}
            Assert.Equal(v(i).Datum, JahrVerbr(i).Datum) : Assert.Equal(v(i).KmStand, JahrVerbr(i).KmStand)
            Assert.Equal(v(i).Liter, JahrVerbr(i).Liter) : Assert.Equal(v(i).Kosten, JahrVerbr(i).Kosten)
        Next
        Dim jv As String = Text(HomePfad, "Costs", "2_JahresVerbrauch_2021.km")
        ' Months 0 and 1 have no entries and write only their "$"; March then writes date, km,
        ' litres and cost for each entry, with 40,5 and 55,25 using a comma.
        Assert.StartsWith("$" & vbLf & "$" & vbLf & "01.03.2021" & vbLf & "1000" & vbLf & "40,5" & vbLf & "55,25" & vbLf, jv)
        Assert.Equal(12, Split(jv, "$" & vbLf).Length - 1)
        Assert.StartsWith("0,5" & vbLf & "0" & vbLf & "0" & vbLf & "100" & vbLf & "1,5" & vbLf, Text(HomePfad, "Costs", "2_JahresUebers_2021.km"))
        For i As Integer = 0 To 11
            JahresUebersicht(i) = Nothing : JahrVerbr(i) = Nothing
        Next
        Write_JahresUebersGesamt() : Write_Jahresverbrauch()
        ' With all sums zero and no entries, both files end up empty.
        Assert.Equal("", Text(HomePfad, "Costs", "2_JahresUebers_2021.km") & Text(HomePfad, "Costs", "2_JahresVerbrauch_2021.km"))
    End Sub

    ' Remarks are three sections each closed by "#" (also when empty); the driver's log is eight
    ' lines per trip closed by "#"; both read back.
    <Fact> Sub Bemerkungen_und_Fahrtenbuch_Rundlauf()
        NeuerOrdner() : Create_Ordner()
        Optionen.DefFzgID = 5 : Datum = #7/10/2022#
        Bemerkungen = New Bemerk With {.Service = {"Öl", "Reifen"}, .Sonstiges = {"Wäsche"}}
        Write_Bemerkungen()
        Bemerkungen = New Bemerk
        Read_Bemerkungen()
        ' The order is service, fixed costs, other; the unset fixed-costs section is written as a
        ' lone "#".
        Assert.Equal("Öl" & vbLf & "Reifen" & vbLf & "#" & vbLf & "#" & vbLf & "Wäsche" & vbLf & "#" & vbLf, Text(HomePfad, "Preferences", "Bemerkungen.km"))
        Assert.Equal({"Öl", "Reifen"}, Bemerkungen.Service)
        ' An empty section reads back as Nothing, not as an empty array.
        Assert.Null(Bemerkungen.FixeKosten)
        Assert.Equal({"Wäsche"}, Bemerkungen.Sonstiges)
        ' Reading before any file exists creates the empty eight-column table that the rows are
        ' added to.
        Read_Fahrtenbuch()
        TabelleFahrtenbuch.Rows.Add("01.07.2022 08:00", "01.07.2022 09:30", "1000", "1080", "80", "Köln", "Kunde", "Herr A")
        TabelleFahrtenbuch.Rows.Add("02.07.2022 10:00", "02.07.2022 11:00", "1080", "1100", "20", "Bonn", "Einkauf", "")
        Write_Fahrtenbuch()
        TabelleFahrtenbuch = Nothing
        Read_Fahrtenbuch()
        Dim fb As String = Text(HomePfad, "DriverLog", "5_Fahrtenbuch_2022_7.km")
        Assert.StartsWith("01.07.2022 08:00" & vbLf & "01.07.2022 09:30" & vbLf & "1000" & vbLf & "1080" & vbLf & "80" & vbLf & "Köln" & vbLf & "Kunde" & vbLf & "Herr A" & vbLf & "02.07.2022", fb)
        ' An empty person is still written, as an empty line before the closing "#".
        Assert.EndsWith(vbLf & "Einkauf" & vbLf & vbLf & "#" & vbLf, fb)
        Assert.Equal(2, TabelleFahrtenbuch.Rows.Count)
        Assert.Equal(New Object() {"02.07.2022 10:00", "02.07.2022 11:00", "1080", "1100", "20", "Bonn", "Einkauf", ""}, TabelleFahrtenbuch.Rows(1).ItemArray)
    End Sub

    ' Without their files the readers give the defaults: EUR options, default colours, only EUR,
    ' no vehicle (ID -1), empty tables and years, untouched remarks, no hint flags.
    <Fact> Sub Fehlende_Dateien_Vorgaben()
        NeuerOrdner() : Create_Ordner()
        ' Non-default values are set first, so each expected default proves the reader replaced
        ' them.
        Optionen = New StdEinst With {.DefFzgID = 5, .Sprache = "English", .Vollversion = True}
        Read_Optionen()
        Assert.Equal(New StdEinst With {.StdWaehrung = New Waehr With {.Name = "EUR", .Faktor = 1, .Datum = Today}, .DefFzgID = -1, .Sprache = "Deutsch",
                                        .BemSpeichern = True, .HinwAnz = True, .HinwFahrtBuchAnz = True, .Vollversion = False}, Optionen)
        Read_GrafikOptionen()
        Assert.Equal(New GrafikEinst With {.Farbe_Hintergrund_Kraftst = Drawing.Color.White, .Farbe_Saeule_KraftstVerbr = Drawing.Color.Gray, .Farbe_Linie_Mittelwert = Drawing.Color.Red,
            .Farbe_Linie_KraftstKosten = Drawing.Color.Black, .Check_WerteAnzeigen_Kraftst = True, .Farbe_Hintergrund_Gesamt = Drawing.Color.White, .Farbe_Saeule_Tanken = Drawing.Color.Gray,
            .Farbe_Saeule_Service = Drawing.Color.Green, .Farbe_Saeule_FixeKosten = Drawing.Color.Blue, .Farbe_Saeule_Sonstiges = Drawing.Color.Yellow, .Check_WerteAnzeigen_Gesamt = True}, GrafikOptionen)
        Waehrung = Nothing
        Read_Waehrungen()
        Assert.Equal({New Waehr With {.Name = "EUR", .Faktor = 1, .Datum = Today}}, Waehrung)
        ' Fahrzeuge and DefFzgID get values first; without the file the list becomes Nothing and
        ' the ID -1.
        Fahrzeuge = {New Fzg} : Optionen.DefFzgID = 5
        Read_FzgListe()
        Assert.Null(Fahrzeuge)
        Assert.Equal(-1, Optionen.DefFzgID)
        ' The ID is set back to 5 because Read_FzgListe just made it -1; vehicle 5 and January
        ' 2023 name month files that do not exist.
        Optionen.DefFzgID = 5 : Datum = #1/1/2023#
        Read_Kosten() : Read_Fahrtenbuch() : Read_JahresUebersGesamt()
        JahrVerbr(4).Datum = {Today}
        Read_JahresVerbrauch()
        Assert.Equal(0, TabelleKosten.Rows.Count + TabelleFahrtenbuch.Rows.Count)
        Assert.Equal(6, TabelleKosten.Columns.Count)
        Assert.Equal(8, TabelleFahrtenbuch.Columns.Count)
        Assert.All(JahresUebersicht, Sub(u) Assert.Equal(New Uebers, u))
        Assert.All(JahrVerbr, Sub(j) Assert.Null(j.Datum))
        Dim t As DataTable = Nothing, da As Boolean = True
        ' da starts True, so only the reader can make it False.
        Read_TempKosten(t, HomePfad & "\Costs\5_Kosten_2023_1.km", da)
        Assert.False(da)
        Bemerkungen = New Bemerk With {.Service = {"Öl"}}
        Read_Bemerkungen()
        Assert.Equal({"Öl"}, Bemerkungen.Service)
        HinwZeitGest = {True, True}
        Read_HinwZeitGest()
        Assert.Equal({False, False}, HinwZeitGest)
    End Sub

End Class
