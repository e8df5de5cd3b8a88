''' <summary>
''' Converts expense amounts between currencies and derives cost totals and fuel consumption figures
''' (litres per 100 km) from the recorded entries. Uebersichten_Aktualisieren reads the shared
''' TabelleKosten for the month in Datum. It stores per-category sums in MonatsUebersicht and in
''' that month's slot of JahresUebersicht, and rebuilds MonatVerbr and the month's parallel arrays
''' in JahrVerbr. The two fuel methods take entry arrays of that shape, whose stored costs are
''' already multiplied by the entry's currency factor; only there are they divided by
''' Optionen.StdWaehrung.Faktor. In all methods, -1 marks a result that could not be converted
''' because a currency name was not found in Waehrung.
''' </summary>
Module mdlBerechnungen
    ''' <summary>
    ''' Sums column Betrag over every row, converting each amount by the ratio of its currency's
    ''' Faktor to the standard currency's Faktor. For example, Betrag 10 in a currency with Faktor 2
    ''' against a standard Faktor of 4 adds 10 * 0.5 = 5. An empty table yields 0.
    ''' </summary>
    Public Sub GesamtSumme(ByVal Tabelle As DataTable, ByRef Ergebnis As Single)
        Dim i As Integer, iWaehr As Integer
        Dim sngFaktor As Single

        Ergebnis = 0

        If Tabelle.Rows.Count > 0 Then
            For i = 0 To Tabelle.Rows.Count - 1
                sngFaktor = 0

                ' Bestimmung des Kursfaktors:
                For iWaehr = 0 To UBound(Waehrung)
                    If Waehrung(iWaehr).Name = Tabelle.Rows(i).Item("Waehrung") Then
                        sngFaktor = Waehrung(iWaehr).Faktor / Optionen.StdWaehrung.Faktor
                        Exit For
                    End If
                Next

                ' A currency name missing from Waehrung, or one whose Faktor is 0, leaves the
                ' factor at 0. The whole result then becomes -1 and no further rows are read, so
                ' callers must test for -1 rather than treat it as a sum.
                If sngFaktor = 0.0 Then
                    Ergebnis = -1
                    Exit For
                Else
                    Ergebnis = Ergebnis + (Tabelle.Rows(i).Item("Betrag") * sngFaktor)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same conversion as GesamtSumme, but only over rows selected in the grid, taking the currency
    ''' name from grid column 4 and the amount from column 3.
    ''' </summary>
    Public Sub ZwischenSumme(ByVal Grid As DataGrid, ByRef Ergebnis As Single)
        Dim i As Integer, iWaehr As Integer
        Dim sngFaktor As Single

        Ergebnis = 0

        ' Grid row indices are walked up to the row count of TabelleKosten, so the grid is
        ' expected to show that table row for row.
        If TabelleKosten.Rows.Count > 0 Then
            For i = 0 To TabelleKosten.Rows.Count - 1
                If Grid.IsSelected(i) = True Then
                    sngFaktor = 0

                    ' Bestimmung des Kursfaktors:
                    For iWaehr = 0 To UBound(Waehrung)
                        If Waehrung(iWaehr).Name = Grid.Item(i, 4) Then
                            sngFaktor = Waehrung(iWaehr).Faktor / Optionen.StdWaehrung.Faktor
                            Exit For
                        End If
                    Next

                    If sngFaktor = 0.0 Then
                        Ergebnis = -1
                        Exit For
                    Else
                        Ergebnis = Ergebnis + (Grid.Item(i, 3) * sngFaktor)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Kosten and KostProLit are accumulated onto the values passed in and tested against -1, so
    ''' callers pass them at 0. MaxVerbr and MinVerbr are left unchanged when no consumption value
    ''' can be formed, and no output is written at all when Daten is Nothing.
    ''' </summary>
    Public Sub Kraftstoffmonatsverbrauch(ByVal Daten() As Vebrauch, ByRef Kosten As Single, ByRef KostProLit As Single, ByRef DurchSchnVerbr As Single, ByRef MaxVerbr As Single, ByRef MinVerbr As Single)
        Dim m As Integer
        Dim tmpKosten As Single = 0.0F
        Dim tmpLite As Single = 0.0F
        Dim Summe As Single = 0.0F
        Dim VerbrAlle() As Single

        If Not IsNothing(Daten) Then
            'Kosten berechnen
            For m = 0 To UBound(Daten)
                ' An entry cost of -1 is the marker that Uebersichten_Aktualisieren stores for an
                ' unknown currency. It makes both cost outputs -1 and ends the cost loop.
                If Daten(m).Kosten > -1 Then
                    Kosten = Kosten + Daten(m).Kosten
                    ' Every entry counts toward the total, but only entries with litres count
                    ' toward the price per litre.
                    If Daten(m).Liter > 0.0F Then
                        tmpKosten = tmpKosten + Daten(m).Kosten
                        tmpLite = tmpLite + Daten(m).Liter
                    End If
                Else
                    Kosten = -1
                    KostProLit = -1
                    Exit For
                End If
            Next

            If Kosten > -1 And KostProLit > -1 Then
                ' Entry costs carry the entry currency's Faktor, so dividing by the standard
                ' Faktor converts them to the standard currency. For example, 100 stored with a
                ' standard Faktor of 2 gives 50.
                Kosten = Kosten / Optionen.StdWaehrung.Faktor
                If tmpLite > 0.0F Then
                    ' Price per litre is total cost over total litres of the fuelled entries. For
                    ' example, 60 for 40 L plus 30 for 20 L gives 90 / 60 = 1.5 before conversion.
                    KostProLit = (tmpKosten / tmpLite) / Optionen.StdWaehrung.Faktor
                Else
                    KostProLit = 0.0F
                End If
            End If

            'Kraftstoffverbrauch:
            ' ->  erster Eintrag: Neuberechnung mit letztem Wert des Vormonats:
            If Datum.Month > 1 Then
                ' Datum.Month is 1-based, so Month - 2 indexes the previous month in JahrVerbr.
                ' January has no predecessor here, so its first entry gets no consumption value.
                If Not IsNothing(JahrVerbr(Datum.Month - 2).Datum) Then
                    ' Both odometer readings must be positive and the newer one larger, which
                    ' keeps the divisor above zero.
                    If Daten(0).KmStand > 0 And Daten(0).Liter > 0 And JahrVerbr(Datum.Month - 2).KmStand(UBound(JahrVerbr(Datum.Month - 2).KmStand)) > 0 And Daten(0).KmStand > JahrVerbr(Datum.Month - 2).KmStand(UBound(JahrVerbr(Datum.Month - 2).KmStand)) Then

                        'Monatsverbrauch Kraftstoff(Liter/100 Km) = Tankinhalt Liter / gefahrene Km seit letzten Tanken * 100
                        ReDim VerbrAlle(0)
                        ' Litres filled divided by kilometres since the previous fill, times 100:
                        ' 40 L after 500 km gives 8 L/100 km.
                        VerbrAlle(0) = Daten(0).Liter / (Daten(0).KmStand - JahrVerbr(Datum.Month - 2).KmStand(UBound(JahrVerbr(Datum.Month - 2).KmStand))) * 100
                    End If
                End If
            End If

            ' ->  alle folgenden Einträge:
            If UBound(Daten) > 0 Then
                For m = 1 To UBound(Daten)
                    ' Each later entry is paired with the one directly before it. If that one has
                    ' no odometer reading, the entry is skipped rather than paired with an earlier
                    ' entry.
                    If Daten(m).KmStand > 0 And Daten(m).Liter > 0 And Daten(m - 1).KmStand > 0 And Daten(m).KmStand > Daten(m - 1).KmStand Then
                        If Daten(m).KmStand > Daten(m - 1).KmStand Then
                            ' VerbrAlle stays Nothing until the first valid value, so it is either
                            ' created with one element or grown by one.
                            If IsNothing(VerbrAlle) Then
                                ReDim VerbrAlle(0)
                                VerbrAlle(0) = Daten(m).Liter / (Daten(m).KmStand - Daten(m - 1).KmStand) * 100
                            Else
                                ReDim Preserve VerbrAlle(UBound(VerbrAlle) + 1)
                                VerbrAlle(UBound(VerbrAlle)) = Daten(m).Liter / (Daten(m).KmStand - Daten(m - 1).KmStand) * 100
                            End If
                        End If
                    End If
                Next
            End If

            'Hoechst-, Tiefst-, Durchschnittsverbrauch Kraftstoff(Liter/100 Km):
            If Not IsNothing(VerbrAlle) Then
                MaxVerbr = VerbrAlle(0)
                MinVerbr = VerbrAlle(0)
                For m = 0 To UBound(VerbrAlle)
                    ' Both bounds start at the first value. Because of the ElseIf, a value at or
                    ' above the maximum is not tested against the minimum, and such a value cannot
                    ' be lower than the minimum. Example: 8, 6, 10 give maximum 10, minimum 6 and
                    ' average 8.
                    If VerbrAlle(m) >= MaxVerbr Then
                        MaxVerbr = VerbrAlle(m)
                    ElseIf VerbrAlle(m) <= MinVerbr Then
                        MinVerbr = VerbrAlle(m)
                    End If
                    Summe = Summe + VerbrAlle(m)
                Next
                DurchSchnVerbr = Summe / (UBound(VerbrAlle) + 1)
            Else
                DurchSchnVerbr = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Daten is read at indices 0 to 11, one element per month. Within a month, Datum, KmStand,
    ''' Liter and Kosten are parallel arrays indexed up to the bound of Datum. As in the monthly
    ''' version, Kosten and KostProLit are added onto the values passed in.
    ''' </summary>
    Public Sub Kraftstoffjahresverbrauch(ByVal Daten() As JahresVebrauch, ByRef Kosten As Single, ByRef KostProLit As Single, ByRef DurchSchnVerbr As Single, ByRef MaxVerbr As Single, ByRef MinVerbr As Single)
        Dim m As Integer, j As Integer
        Dim tmpKosten As Single = 0.0F
        Dim tmpLite As Single = 0.0F
        Dim Summe As Single = 0.0F
        Dim VerbrAlle() As Single

        'Kosten berechnen
        For m = 0 To 11
            If Not IsNothing(Daten(m).Datum) Then
                For j = 0 To UBound(Daten(m).Datum)
                    If Daten(m).Kosten(j) > -1 Then
                        Kosten = Kosten + Daten(m).Kosten(j)
                        If Daten(m).Liter(j) > 0.0F Then
                            tmpKosten = tmpKosten + Daten(m).Kosten(j)
                            tmpLite = tmpLite + Daten(m).Liter(j)
                        End If
                    Else
                        Kosten = -1
                        KostProLit = -1
                        ' This only leaves the entry loop; the check after it then leaves the
                        ' month loop too.
                        Exit For
                    End If
                Next
            End If
            If Kosten = -1 Or KostProLit = -1 Then
                Exit For
            End If
        Next

        ' Conversion and price per litre follow Kraftstoffmonatsverbrauch: both totals are divided
        ' by the standard currency Faktor, and a year without litres gives a price of 0.
        If Kosten > -1 And KostProLit > -1 Then
            Kosten = Kosten / Optionen.StdWaehrung.Faktor
            If tmpLite > 0.0F Then
                KostProLit = (tmpKosten / tmpLite) / Optionen.StdWaehrung.Faktor
            Else
                KostProLit = 0.0F
            End If
        End If

        'Kraftstoffverbrauch:
        For m = 0 To 11
            If Not IsNothing(Daten(m).Datum) Then
                For j = 0 To UBound(Daten(m).Datum)
                    ' The first entry of a month is paired with the last entry of month m - 1, but
                    ' only if that month has entries. A month without entries breaks the chain,
                    ' and the first entry of January (m = 0) never yields a value. Later entries
                    ' are paired with the entry before them in the same month.
                    If j = 0 Then
                        ' ->  erster Eintrag: Neuberechnung mit letztem Wert des Vormonats:
                        If m > 0 Then
                            If Not IsNothing(Daten(m - 1).Datum) Then
                                If Daten(m).KmStand(j) > 0 And Daten(m).Liter(j) > 0 And Daten(m - 1).KmStand(UBound(Daten(m - 1).KmStand)) > 0 And Daten(m).KmStand(j) > Daten(m - 1).KmStand(UBound(Daten(m - 1).KmStand)) Then
                                    'Monatsverbrauch Kraftstoff(Liter/100 Km) = Tankinhalt Liter / gefahrene Km seit letzten Tanken * 100
                                    If IsNothing(VerbrAlle) Then
                                        ReDim VerbrAlle(0)
                                        VerbrAlle(0) = Daten(m).Liter(j) / (Daten(m).KmStand(j) - Daten(m - 1).KmStand(UBound(Daten(m - 1).KmStand))) * 100
                                    Else
                                        ReDim Preserve VerbrAlle(UBound(VerbrAlle) + 1)
                                        VerbrAlle(UBound(VerbrAlle)) = Daten(m).Liter(j) / (Daten(m).KmStand(j) - Daten(m - 1).KmStand(UBound(Daten(m - 1).KmStand))) * 100
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' ->  alle folgenden Einträge:
                        If Daten(m).KmStand(j) > 0 And Daten(m).Liter(j) > 0 And Daten(m).KmStand(j - 1) > 0 And Daten(m).KmStand(j) > Daten(m).KmStand(j - 1) Then
                            If IsNothing(VerbrAlle) Then
                                ReDim VerbrAlle(0)
                                VerbrAlle(0) = Daten(m).Liter(j) / (Daten(m).KmStand(j) - Daten(m).KmStand(j - 1)) * 100
                            Else
                                ReDim Preserve VerbrAlle(UBound(VerbrAlle) + 1)
                                VerbrAlle(UBound(VerbrAlle)) = Daten(m).Liter(j) / (Daten(m).KmStand(j) - Daten(m).KmStand(j - 1)) * 100
                            End If
                        End If
                    End If
                Next
            End If
        Next

        'Hoechst-, Tiefst- und Durchschnittsverbrauch Kraftstoff(Liter/100 Km):
        If Not IsNothing(VerbrAlle) Then
            ' Maximum, minimum and average are taken over all values collected for the year, the
            ' same way as in Kraftstoffmonatsverbrauch. With no values, the average is 0 and the
            ' bounds stay as passed in.
            MaxVerbr = VerbrAlle(0)
            MinVerbr = VerbrAlle(0)
            For m = 0 To UBound(VerbrAlle)
                If VerbrAlle(m) >= MaxVerbr Then
                    MaxVerbr = VerbrAlle(m)
                ElseIf VerbrAlle(m) <= MinVerbr Then
                    MinVerbr = VerbrAlle(m)
                End If
                Summe = Summe + VerbrAlle(m)
            Next
            DurchSchnVerbr = Summe / (UBound(VerbrAlle) + 1)
        Else
            DurchSchnVerbr = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the figures only for the month in Datum: its slot (Datum.Month - 1) in
    ''' JahresUebersicht and JahrVerbr, plus MonatsUebersicht and MonatVerbr. The other months keep
    ''' their values.
    ''' </summary>
    Public Sub Uebersichten_Aktualisieren()
        Dim i As Integer, j As Integer
        Dim sngFaktor As Single
        Dim sngSummeTanken As Single = 0.0F
        Dim sngSummeService As Single = 0.0F
        Dim sngSummeFixKosten As Single = 0.0F
        Dim sngSummeSonstiges As Single = 0.0F

        ' Resetting first means an empty TabelleKosten leaves zero sums and no fuel entries for
        ' the month instead of the previous values.
        JahresUebersicht(Datum.Month - 1).SummeTanken = 0.0F
        JahresUebersicht(Datum.Month - 1).SummeService = 0.0F
        JahresUebersicht(Datum.Month - 1).SummeFixKosten = 0.0F
        JahresUebersicht(Datum.Month - 1).SummeSonstiges = 0.0F
        MonatsUebersicht.SummeTanken = 0.0F
        MonatsUebersicht.SummeService = 0.0F
        MonatsUebersicht.SummeFixKosten = 0.0F
        MonatsUebersicht.SummeSonstiges = 0.0F

        MonatVerbr = Nothing
        JahrVerbr(Datum.Month - 1).Datum = Nothing
        JahrVerbr(Datum.Month - 1).KmStand = Nothing
        JahrVerbr(Datum.Month - 1).Liter = Nothing
        JahrVerbr(Datum.Month - 1).Kosten = Nothing

        If TabelleKosten.Rows.Count > 0 Then
            'Monatsübersicht:
            For i = 0 To TabelleKosten.Rows.Count - 1
                ' Categories are recognised by the German or English label in column 0. Any other
                ' label goes to the other-costs sum.
                If (TabelleKosten.Rows(i).Item(0) = "Tanken" Or TabelleKosten.Rows(i).Item(0) = "Fuel") Then
                    'Tanken
                    Berechne_Summe(sngSummeTanken, TabelleKosten.Rows(i).Item(4), TabelleKosten.Rows(i).Item(5))
                    ' When an accumulator comes back as -1 from Berechne_Summe, the loop stops.
                    ' The sums gathered so far, including that -1, are then stored below.
                    If sngSummeTanken = -1 Then
                        Exit For
                    End If
                ElseIf TabelleKosten.Rows(i).Item(0) = "Service" Then
                    'Service
                    Berechne_Summe(sngSummeService, TabelleKosten.Rows(i).Item(4), TabelleKosten.Rows(i).Item(5))
                    If sngSummeService = -1 Then
                        Exit For
                    End If
                ElseIf TabelleKosten.Rows(i).Item(0) = "Fixe Kosten" Or TabelleKosten.Rows(i).Item(0) = "Fix costs" Then
                    'Fixe Kosten
                    Berechne_Summe(sngSummeFixKosten, TabelleKosten.Rows(i).Item(4), TabelleKosten.Rows(i).Item(5))
                    If sngSummeFixKosten = -1 Then
                        Exit For
                    End If
                Else
                    'übrige
                    Berechne_Summe(sngSummeSonstiges, TabelleKosten.Rows(i).Item(4), TabelleKosten.Rows(i).Item(5))
                    If sngSummeSonstiges = -1 Then
                        Exit For
                    End If
                End If
            Next
            JahresUebersicht(Datum.Month - 1).SummeTanken = sngSummeTanken
            JahresUebersicht(Datum.Month - 1).SummeService = sngSummeService
            JahresUebersicht(Datum.Month - 1).SummeFixKosten = sngSummeFixKosten
            JahresUebersicht(Datum.Month - 1).SummeSonstiges = sngSummeSonstiges
            MonatsUebersicht.SummeTanken = sngSummeTanken
            MonatsUebersicht.SummeService = sngSummeService
            MonatsUebersicht.SummeFixKosten = sngSummeFixKosten
            MonatsUebersicht.SummeSonstiges = sngSummeSonstiges

            ' A second pass over the fuel rows collects date (column 1), odometer (column 2),
            ' litres (column 3) and cost (column 4, in the currency named in column 5). Empty
            ' odometer or litre cells are stored as 0, which the consumption methods then skip.
            For i = 0 To TabelleKosten.Rows.Count - 1
                If (TabelleKosten.Rows(i).Item(0) = "Tanken" Or TabelleKosten.Rows(i).Item(0) = "Fuel") Then
                    If IsNothing(MonatVerbr) Then
                        ReDim MonatVerbr(0)
                        MonatVerbr(0).Datum = TabelleKosten.Rows(i).Item(1)
                        If TabelleKosten.Rows(i).Item(2) <> System.String.Empty Then
                            MonatVerbr(0).KmStand = TabelleKosten.Rows(i).Item(2)
                        Else
                            MonatVerbr(0).KmStand = 0
                        End If
                        If TabelleKosten.Rows(i).Item(3) <> System.String.Empty Then
                            MonatVerbr(0).Liter = TabelleKosten.Rows(i).Item(3)
                        Else
                            MonatVerbr(0).Liter = 0
                        End If
                        ' The cost is multiplied by its currency's own Faktor here but not divided
                        ' by the standard Faktor; that division happens in the fuel consumption
                        ' methods. An unknown currency stores -1.
                        sngFaktor = 0.0
                        'Bestimmung des Kursfaktors:
                        For j = 0 To UBound(Waehrung)
                            If Waehrung(j).Name = TabelleKosten.Rows(i).Item(5) Then
                                sngFaktor = Waehrung(j).Faktor
                                Exit For
                            End If
                        Next
                        If sngFaktor = 0.0F Then
                            MonatVerbr(UBound(MonatVerbr)).Kosten = -1.0F
                        Else
                            MonatVerbr(UBound(MonatVerbr)).Kosten = TabelleKosten.Rows(i).Item(4) * sngFaktor
                        End If
                    Else
                        ' Later rows grow MonatVerbr by one element and fill the new last slot the
                        ' same way as the first.
                        ReDim Preserve MonatVerbr(UBound(MonatVerbr) + 1)
                        MonatVerbr(UBound(MonatVerbr)).Datum = TabelleKosten.Rows(i).Item(1)
                        If TabelleKosten.Rows(i).Item(2) <> System.String.Empty Then
                            MonatVerbr(UBound(MonatVerbr)).KmStand = TabelleKosten.Rows(i).Item(2)
                        Else
                            MonatVerbr(UBound(MonatVerbr)).KmStand = 0
                        End If
                        If TabelleKosten.Rows(i).Item(3) <> System.String.Empty Then

                            MonatVerbr(UBound(MonatVerbr)).Liter = TabelleKosten.Rows(i).Item(3)
                        Else
                            MonatVerbr(UBound(MonatVerbr)).Liter = 0
                        End If
                        sngFaktor = 0.0
                        'Bestimmung des Kursfaktors:
                        For j = 0 To UBound(Waehrung)
                            If Waehrung(j).Name = TabelleKosten.Rows(i).Item(5) Then
                                sngFaktor = Waehrung(j).Faktor
                                Exit For
                            End If
                        Next
                        If sngFaktor = 0.0F Then
                            MonatVerbr(UBound(MonatVerbr)).Kosten = -1.0F
                        Else
                            MonatVerbr(UBound(MonatVerbr)).Kosten = TabelleKosten.Rows(i).Item(4) * sngFaktor
                        End If
                    End If
                End If
            Next

            'Jahresübersicht:
            If Not IsNothing(MonatVerbr) Then
                ' Copies MonatVerbr into the month's four parallel arrays, creating them at i = 0
                ' and growing them by one element each step. All four end with the same length as
                ' MonatVerbr, which Kraftstoffjahresverbrauch relies on when it bounds every array
                ' by Datum.
                For i = 0 To UBound(MonatVerbr)
                    If i = 0 Then
                        ReDim JahrVerbr(Datum.Month - 1).Datum(i)
                        ReDim JahrVerbr(Datum.Month - 1).KmStand(i)
                        ReDim JahrVerbr(Datum.Month - 1).Liter(i)
                        ReDim JahrVerbr(Datum.Month - 1).Kosten(i)
                    Else
                        ReDim Preserve JahrVerbr(Datum.Month - 1).Datum(i)
                        ReDim Preserve JahrVerbr(Datum.Month - 1).KmStand(i)
                        ReDim Preserve JahrVerbr(Datum.Month - 1).Liter(i)
                        ReDim Preserve JahrVerbr(Datum.Month - 1).Kosten(i)
                    End If
                    JahrVerbr(Datum.Month - 1).Datum(i) = MonatVerbr(i).Datum
                    JahrVerbr(Datum.Month - 1).KmStand(i) = MonatVerbr(i).KmStand
                    JahrVerbr(Datum.Month - 1).Liter(i) = MonatVerbr(i).Liter
                    JahrVerbr(Datum.Month - 1).Kosten(i) = MonatVerbr(i).Kosten
                Next
            End If
        End If
    End Sub

End Module
