''' <summary>
''' Converts recorded costs into the default currency and derives fuel statistics from the shared
''' globals TabelleKosten, Waehrung, Optionen, Datum, MonatVerbr and JahrVerbr: total cost, cost per
''' litre, and the average, maximum and minimum litres per 100 km. Uebersichten_Aktualisieren
''' rebuilds the current month's category totals and fuel entries from TabelleKosten. It writes
''' those entries into MonatVerbr and into the month's slot of JahrVerbr, which
''' Kraftstoffmonatsverbrauch and Kraftstoffjahresverbrauch then read, so the statistics only
''' reflect the table after it has run. Stored fuel costs carry only the row currency's factor; the
''' statistics methods divide by the default currency's factor. A value of -1 marks a cost that
''' could not be converted and stops the affected sum.
''' </summary>
Module mdlBerechnungen

    ''' <summary>
    ''' Each row's Betrag is multiplied by its currency's Faktor divided by the default currency's
    ''' Faktor. For example, Betrag 10 in a currency with Faktor 2 and a default Faktor of 4 adds 5.
    ''' An empty table gives 0.
    ''' </summary>
    Public Sub GesamtSumme(ByVal Tabelle As DataTable, ByRef Ergebnis As Single)

        '##############################################
        '## Wofür:    Summe der Tabellenspalte "Betrag"
        '##           in der Standardwährung berechnen.
        '## Parameter: Tabelle: Tabelle deren Summe berechnet werden soll.
        '##           Ergebnis: Summe wird zurückgegeben
        '## Datum:    21.05.04
        '## Aktion / Änderung: 
        '##############################################

        Dim i As Integer
        Dim k As Integer
        Dim Faktor As Single

        Ergebnis = CSng(0)

        If Tabelle.Rows.Count > 0 Then

            For i = 0 To Tabelle.Rows.Count - 1

                Faktor = 0

                ' Linear search by name; the first matching entry wins, so with duplicate names in
                ' Waehrung the earliest one is used.
                For k = 0 To UBound(Waehrung, 1)

                    If Waehrung(k).Name = Tabelle.Rows(i).Item("Waehrung") Then
                        Faktor = Waehrung(k).Faktor / Optionen.StdWaehrung.Faktor
                        Exit For
                    End If

                Next k

                ' A currency name not found in Waehrung, or one whose factor is 0, leaves Faktor
                ' at 0. The whole sum is then reported as -1 instead of skipping the row, and the
                ' rows already summed are discarded.
                If Faktor = 0 Then
                    Ergebnis = CSng(-1)
                    Exit Sub
                Else
                    Ergebnis += (Tabelle.Rows(i).Item("Betrag") * Faktor)
                End If

            Next i

        End If

    End Sub

    ''' <summary>
    ''' Loops over TabelleKosten's row count but reads the amount (column 3) and currency name
    ''' (column 4) from the grid. It therefore assumes the grid shows the rows of TabelleKosten in
    ''' the same order and number. Conversion is the same as in GesamtSumme.
    ''' </summary>
    Public Sub ZwischenSumme(ByVal Grid As System.Windows.Forms.DataGrid, ByRef Ergebnis As Single)

        '##############################################
        '## Wofür:    Summe der markierten Beträge
        '##           tabelle aus den tabellenmaske.
        '## Parameter: Grid: Grid, in dem die selektierten Zeilen markiert sind.
        '##           Ergebnis: Summe der selektierten Zeilen.
        '## Datum:    26.05.04
        '## Aktion / Änderung: 
        '##############################################

        Dim i As Integer
        Dim k As Integer
        Dim Faktor As Single

        Ergebnis = CSng(0)

        If TabelleKosten.Rows.Count > 0 Then

            For i = 0 To TabelleKosten.Rows.Count - 1

                ' Only selected rows count; with no selection the result stays 0.
                If Grid.IsSelected(i) Then
                    Faktor = 0
                    For k = 0 To UBound(Waehrung, 1)
                        If Waehrung(k).Name = Grid.Item(i, 4) Then
                            Faktor = Waehrung(k).Faktor / Optionen.StdWaehrung.Faktor
                            Exit For
                        End If
                    Next k

                    ' Same -1 marker as GesamtSumme when a selected row's currency cannot be
                    ' resolved.
                    If Faktor = 0 Then
                        Ergebnis = CSng(-1)
                        Exit Sub
                    Else
                        'Verwendung: Die Summe als Betrag in Std_WARUNG ZURÜCKgeben
                        Ergebnis += (Grid.Item(i, 3) * Faktor)
                    End If
                End If

            Next i

        End If
    End Sub


    ''' <summary>
    ''' Kosten and KostProLit are read before they are written. Kosten is added onto the caller's
    ''' value, and KostProLit must be above -1 on entry, so both should be 0 when called. MaxVerbr
    ''' and MinVerbr stay unchanged when no consumption value can be computed, and nothing is
    ''' written at all if Daten is Nothing.
    ''' </summary>
    Public Sub Kraftstoffmonatsverbrauch(ByVal Daten() As Vebrauch, ByRef Kosten As Single, ByRef KostProLit As Single, ByRef DurchSchnVerbr As Single, ByRef MaxVerbr As Single, ByRef MinVerbr As Single)

        '##############################################
        '## Wofür:    Monatsgesamtkosten für Kraftstoff, Kraftstoffkosten / Liter,
        '##           Durchschnittsverbrauch, Höchster, Niedrigster Verbrauch berechnen.
        '## Parameter: Daten, Lit, Kosten, MaxVerbr, MinVerbr(ByRef)
        '## Global Variables: Optionen.StdWaehrung.Faktor
        '## Datum:    27.05.04
        '## Aktion / Änderung: 
        '##############################################

        Dim tmpLite As Single = CSng(0)
        Dim tmpKosten As Single = CSng(0)
        ' Collects one litres-per-100-km value for each refuel whose distance from an earlier
        ' odometer reading is known; it stays Nothing if no entry qualifies.
        Dim VerbrAlle() As Single = Nothing 'Array für gesamten Verbrauch
        Dim Summe As Single = CSng(0) 'Zum Rechnen DurchSchnVerbr
        Dim i As Integer

        'Gesamtkosten berechnen:
        If Not IsNothing(Daten) Then

            For i = 0 To UBound(Daten, 1)

                ' An entry whose Kosten is -1 (an unknown currency) sets both cost outputs to -1
                ' and stops summing. The consumption part below still runs.
                If Daten(i).Kosten > -1 Then

                    Kosten += Daten(i).Kosten

                    ' Only refuels with a litre amount feed the price per litre, so cost-only
                    ' entries raise Kosten but not KostProLit.
                    If Daten(i).Liter > 0 Then
                        tmpKosten += Daten(i).Kosten
                        tmpLite += Daten(i).Liter
                    End If

                Else
                    Kosten = CSng(-1)
                    KostProLit = CSng(-1)
                    Exit For
                End If

            Next i

            'Kraftstoffkosten / Liter
            If Kosten > CSng(-1) And KostProLit > CSng(-1) Then

                ' Stored costs are amount times the row currency's factor, so dividing by the
                ' default factor gives the default currency.
                Kosten = (Kosten / Optionen.StdWaehrung.Faktor)

                If tmpLite > 0 Then
                    ' For example, 60 spent on 40 litres with a default factor of 1 gives 1.5 per
                    ' litre.
                    KostProLit = ((tmpKosten / tmpLite) / Optionen.StdWaehrung.Faktor)
                Else
                    KostProLit = CSng(0)
                End If

            End If

            'Verbrauchskosten
            If Datum.Month > 1 Then
                ' Searches back from the previous month (index Month - 2) for the nearest month
                ' that holds fuel entries. The month's first refuel is then measured against that
                ' month's last odometer reading. In January the loop does not run.
                For i = Datum.Month - 2 To 0 Step -1
                    If Not IsNothing(JahrVerbr(i).Datum) Then

                        ' The reading is used only if both odometer values are positive, litres
                        ' are known and the odometer has increased, which keeps the divisor above
                        ' 0.
                        If Daten(0).KmStand > 0 And Daten(0).Liter > 0 And JahrVerbr(i).KmStand(UBound(JahrVerbr(i).KmStand, 1)) > 0 And Daten(0).KmStand > JahrVerbr(i).KmStand(UBound(JahrVerbr(i).KmStand, 1)) Then
                            ReDim VerbrAlle(0)
                            ' Litres per 100 km: 40 litres over 12500 - 12000 = 500 km gives 8.
                            VerbrAlle(0) = (Daten(0).Liter / (Daten(0).KmStand - JahrVerbr(i).KmStand(UBound(JahrVerbr(i).KmStand, 1))) * 100)
                        End If
                        ' The search ends at the first month with data even when its reading could
                        ' not be used; older months are not tried.
                        Exit For 'Wenn Const_Datum.Month = 1 dann weiter, sonst Prüfung letzten eintrag im vorherigen Monat
                    End If
                Next i
            End If

            'Und die restlichen Beträge:
            If UBound(Daten, 1) > 0 Then
                ' Each later refuel is measured against the entry before it in Daten, so the array
                ' must be in odometer order.
                For i = 1 To UBound(Daten, 1)

                    ' Only the previous entry's KmStand is checked, not its litres, because the
                    ' distance since that reading is covered by this refuel.
                    If Daten(i).KmStand > 0 And Daten(i).Liter > 0 And Daten(i - 1).KmStand > 0 And Daten(i).KmStand > Daten(i - 1).KmStand Then
                        If Daten(i).KmStand > Daten(i - 1).KmStand Then
                            If IsNothing(VerbrAlle) Then
                                ReDim VerbrAlle(0)
                                VerbrAlle(0) = (Daten(i).Liter / (Daten(i).KmStand - Daten(i - 1).KmStand) * 100)
                            Else
                                ' Grows the array by one and appends, keeping the earlier values.
                                ReDim Preserve VerbrAlle(UBound(VerbrAlle, 1) + 1)
                                VerbrAlle(UBound(VerbrAlle, 1)) = (Daten(i).Liter / (Daten(i).KmStand - Daten(i - 1).KmStand) * 100)
                            End If
                        End If

                    End If

                Next i
            End If

            '########################
            'DurchSchnVerbr berechnen

            If Not IsNothing(VerbrAlle) Then

                ' Both extremes start at the first value. A value at or above the current maximum
                ' cannot also be below the minimum, so the ElseIf misses no update.
                MaxVerbr = VerbrAlle(0)
                MinVerbr = VerbrAlle(0)

                For i = 0 To UBound(VerbrAlle, 1)
                    If VerbrAlle(i) >= MaxVerbr Then
                        MaxVerbr = VerbrAlle(i)
                    ElseIf VerbrAlle(i) <= MinVerbr Then
                        MinVerbr = VerbrAlle(i)
                    End If
                    Summe += VerbrAlle(i)
                Next i

                ' Plain mean of the collected values: 8 and 6 give 7.
                DurchSchnVerbr = (Summe / (UBound(VerbrAlle, 1) + 1))

            Else
                ' With no usable pair the average is 0, while MaxVerbr and MinVerbr keep their
                ' incoming values.
                DurchSchnVerbr = CSng(0)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Daten is indexed 0 to 11 by month, like JahrVerbr(Datum.Month - 1), and needs at least 12
    ''' elements. Each month holds parallel arrays Datum, KmStand, Liter and Kosten of equal length.
    ''' The entry rules of Kraftstoffmonatsverbrauch apply here too, including that Kosten and
    ''' KostProLit are read on entry.
    ''' </summary>
    Public Sub Kraftstoffjahresverbrauch(ByVal Daten() As JahresVebrauch, ByRef Kosten As Single, ByRef KostProLit As Single, ByRef DurchSchnVerbr As Single, ByRef MaxVerbr As Single, ByRef MinVerbr As Single)

        '##############################################
        '## Wofür:    Jahresgesamtkosten für Kraftstoff, Kraftstoffkosten / Liter,
        '##           Durchschnittsverbrauch, Höchster, Niedrigster Verbrauch berechnen.
        '## Parameter: Daten, Lit, Kosten, MaxVerbr, MinVerbr(ByRef)
        '## Global Variables: Optionen.StdWaehrung.Faktor
        '## Datum:    27.05.04
        '## Aktion / Änderung: 
        '##############################################

        Dim i, k, m As Integer
        Dim tmpLite As Single = CSng(0)
        Dim tmpKosten As Single = CSng(0)
        Dim VerbrAlle() As Single = Nothing 'Array für gesamten Verbrauch
        Dim Summe As Single = CSng(0) 'Zum Rechnen DurchSchnVerbr

        'Gesamtkosten berechnen:
        For i = 0 To 11

            ' A month without entries has Datum set to Nothing and is skipped.
            If Not IsNothing(Daten(i).Datum) Then

                For k = 0 To UBound(Daten(i).Datum, 1)

                    ' A -1 cost ends this month's loop, and the check below then ends the month
                    ' loop as well.
                    If Daten(i).Kosten(k) > -1 Then

                        Kosten = Kosten + Daten(i).Kosten(k)

                        If Daten(i).Liter(k) > 0 Then
                            tmpKosten += Daten(i).Kosten(k)
                            tmpLite += Daten(i).Liter(k)
                        End If

                    Else
                        Kosten = CSng(-1)
                        KostProLit = CSng(-1)
                        Exit For
                    End If

                Next k

            End If

            ' Without this check, the outer loop would keep adding later months onto the -1
            ' marker.
            If Kosten = CSng(-1) Or KostProLit = CSng(-1) Then Exit For

        Next i

        'Kraftstoffkosten / Liter

        If Kosten > CSng(-1) And KostProLit > CSng(-1) Then

            Kosten = (Kosten / Optionen.StdWaehrung.Faktor)

            If tmpLite > 0 Then
                ' Same formula as the monthly version, taken over all of the year's refuels that
                ' have litres.
                KostProLit = ((tmpKosten / tmpLite) / Optionen.StdWaehrung.Faktor)
            Else
                KostProLit = CSng(0)
            End If

        End If

        'Verbrauchskosten:
        For i = 0 To 11

            If Not IsNothing(Daten(i).Datum) Then

                For k = 0 To UBound(Daten(i).Datum, 1)

                    ' A month's first entry has no predecessor within the month, so it is paired
                    ' with the last reading of the nearest earlier month that has data.
                    If k = 0 Then

                        ' January's first entry is never measured, since no earlier month exists
                        ' in the array.
                        If i > 0 Then
                            For m = i - 1 To 0 Step -1
                                If Not IsNothing(Daten(m).Datum) Then
                                    If Daten(i).KmStand(k) > 0 And Daten(i).Liter(k) > 0 And Daten(m).KmStand(UBound(Daten(m).KmStand, 1)) > 0 And Daten(i).KmStand(k) > Daten(m).KmStand(UBound(Daten(m).KmStand, 1)) Then
                                        If IsNothing(VerbrAlle) Then
                                            ReDim VerbrAlle(0)
                                            VerbrAlle(0) = (Daten(i).Liter(k) / (Daten(i).KmStand(k) - Daten(m).KmStand(UBound(Daten(m).KmStand, 1))) * 100)
                                        Else
                                            ReDim Preserve VerbrAlle(UBound(VerbrAlle, 1) + 1)
                                            VerbrAlle(UBound(VerbrAlle, 1)) = (Daten(i).Liter(k) / (Daten(i).KmStand(k) - Daten(m).KmStand(UBound(Daten(m).KmStand, 1))) * 100)
                                        End If
                                    End If
                                    ' Stops at the first month with data, whether or not its last
                                    ' reading could be used.
                                    Exit For
                                End If
                            Next m
                        End If

                    Else

                        ' Later entries are paired with the previous entry of the same month,
                        ' under the same positive-and-increasing odometer rule, to give litres per
                        ' 100 km.
                        If Daten(i).KmStand(k) > 0 And Daten(i).Liter(k) > 0 And Daten(i).KmStand(k - 1) > 0 And Daten(i).KmStand(k) > Daten(i).KmStand(k - 1) Then
                            If IsNothing(VerbrAlle) Then
                                ReDim VerbrAlle(0)
                                VerbrAlle(0) = (Daten(i).Liter(k) / (Daten(i).KmStand(k) - Daten(i).KmStand(k - 1)) * 100)
                            Else
                                ReDim Preserve VerbrAlle(UBound(VerbrAlle, 1) + 1)
                                VerbrAlle(UBound(VerbrAlle, 1)) = (Daten(i).Liter(k) / (Daten(i).KmStand(k) - Daten(i).KmStand(k - 1)) * 100)
                            End If
                        End If

                    End If

                Next k
            End If
        Next i

        'DurchSchnVerbr berechnen

        If Not IsNothing(VerbrAlle) Then

            ' Extremes and mean are worked out as in Kraftstoffmonatsverbrauch; for example, 9, 7
            ' and 8 give a mean of 8.
            MaxVerbr = VerbrAlle(0)
            MinVerbr = VerbrAlle(0)

            For i = 0 To UBound(VerbrAlle, 1)
                If VerbrAlle(i) >= MaxVerbr Then
                    MaxVerbr = VerbrAlle(i)
                ElseIf VerbrAlle(i) <= MinVerbr Then
                    MinVerbr = VerbrAlle(i)
                End If
                Summe += VerbrAlle(i)
            Next i

            DurchSchnVerbr = (Summe / (UBound(VerbrAlle, 1) + 1))

        Else
            ' If the year has no measurable pair, the average is 0 and MaxVerbr and MinVerbr are
            ' left untouched.
            DurchSchnVerbr = CSng(0)
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds only the current month (index Datum.Month - 1) of JahresUebersicht and JahrVerbr,
    ''' plus MonatsUebersicht and MonatVerbr, from TabelleKosten; other months are left as they are.
    ''' Totals and fuel entries are cleared first, so an empty table leaves zeros and no entries.
    ''' </summary>
    Public Sub Uebersichten_Aktualisieren()

        Dim Faktor As Single 'Hilfsvariable für Konvertierung
        Dim k As Integer
        Dim j As Integer
        Dim Kosten_Tanken As Single = CSng(0)
        Dim Kosten_Service As Single = CSng(0)
        Dim Kosten_Fix As Single = CSng(0)
        Dim Kosten_sonstiges As Single = CSng(0)

        'Neu berechnen

        JahresUebersicht(Datum.Month - 1).SummeTanken = CSng(0)
        JahresUebersicht(Datum.Month - 1).SummeService = CSng(0)
        JahresUebersicht(Datum.Month - 1).SummeFixKosten = CSng(0)
        JahresUebersicht(Datum.Month - 1).SummeSonstiges = CSng(0)

        MonatsUebersicht.SummeTanken = CSng(0)
        MonatsUebersicht.SummeService = CSng(0)
        MonatsUebersicht.SummeFixKosten = CSng(0)
        MonatsUebersicht.SummeSonstiges = CSng(0)

        'Monatsverbrauch aktualisieren:
        MonatVerbr = Nothing
        ' All four parallel arrays are cleared together so they keep the same length, which the
        ' yearly method relies on when it indexes them together.
        JahrVerbr(Datum.Month - 1).Datum = Nothing
        JahrVerbr(Datum.Month - 1).KmStand = Nothing
        JahrVerbr(Datum.Month - 1).Liter = Nothing
        JahrVerbr(Datum.Month - 1).Kosten = Nothing

        If TabelleKosten.Rows.Count > 0 Then

            For k = 0 To (TabelleKosten.Rows.Count - 1)

                ' Rows are grouped by the text in column 0, accepting German and English category
                ' names; any other text counts as other costs.
                If TabelleKosten.Rows(k).Item(0) = "Tanken" Or TabelleKosten.Rows(k).Item(0) = "Fuel" Then
                    ' Passes the amount (column 4) and the currency name (column 5) to
                    ' Berechne_Summe together with the category's running total.
                    Call Berechne_Summe(Kosten_Tanken, TabelleKosten.Rows(k).Item(4), CStr(TabelleKosten.Rows(k).Item(5)))
                    ' A running total of -1 ends the loop. The totals, including that -1, are
                    ' still written to both overviews, and the fuel entries below are still
                    ' rebuilt.
                    If Kosten_Tanken = -1 Then Exit For
                ElseIf TabelleKosten.Rows(k).Item(0) = "Service" Then
                    Call Berechne_Summe(Kosten_Service, TabelleKosten.Rows(k).Item(4), CStr(TabelleKosten.Rows(k).Item(5)))
                    If Kosten_Service = -1 Then Exit For
                ElseIf TabelleKosten.Rows(k).Item(0) = "Fixe Kosten" Or TabelleKosten.Rows(k).Item(0) = "Fix costs" Then
                    Call Berechne_Summe(Kosten_Fix, TabelleKosten.Rows(k).Item(4), CStr(TabelleKosten.Rows(k).Item(5)))
                    If Kosten_Fix = -1 Then Exit For
                Else
                    Call Berechne_Summe(Kosten_sonstiges, TabelleKosten.Rows(k).Item(4), CStr(TabelleKosten.Rows(k).Item(5)))
                    If Kosten_sonstiges = -1 Then Exit For
                End If

            Next k

            'Summen berechnet:
            JahresUebersicht(Datum.Month - 1).SummeTanken = Kosten_Tanken
            JahresUebersicht(Datum.Month - 1).SummeService = Kosten_Service
            JahresUebersicht(Datum.Month - 1).SummeFixKosten = Kosten_Fix
            JahresUebersicht(Datum.Month - 1).SummeSonstiges = Kosten_sonstiges

            'Monatsbelastung aktualisieren wg. Currency Änderung
            MonatsUebersicht.SummeTanken = Kosten_Tanken
            MonatsUebersicht.SummeService = Kosten_Service
            MonatsUebersicht.SummeFixKosten = Kosten_Fix
            MonatsUebersicht.SummeSonstiges = Kosten_sonstiges


            'Monatsverbrauch aktualisieren:

            For j = 0 To (TabelleKosten.Rows.Count - 1)

                ' A second pass over the same rows collects only fuel rows, in table order, which
                ' is the order the consumption methods use for consecutive odometer readings.
                If (TabelleKosten.Rows(j).Item(0) = "Tanken" Or TabelleKosten.Rows(j).Item(0) = "Fuel") Then

                    ' The first fuel row creates the array and each later row grows it by one;
                    ' both branches fill the last element the same way.
                    If IsNothing(MonatVerbr) Then

                        ReDim MonatVerbr(0)

                        MonatVerbr(0).Datum = CDate(TabelleKosten.Rows(j).Item(1))

                        ' An empty km cell (column 2) or litres cell (column 3) is stored as 0,
                        ' and the consumption methods skip such readings.
                        If TabelleKosten.Rows(j).Item(2) <> "" Then
                            MonatVerbr(0).KmStand = CInt(TabelleKosten.Rows(j).Item(2))
                        Else
                            MonatVerbr(0).KmStand = 0
                        End If

                        If TabelleKosten.Rows(j).Item(3) <> "" Then
                            MonatVerbr(0).Liter = CSng(TabelleKosten.Rows(j).Item(3))
                        Else
                            MonatVerbr(0).Liter = CSng(0)
                        End If

                        ' If Faktor is still 0 after the search, the currency name in column 5 was
                        ' not found in Waehrung or its factor is 0.
                        Faktor = CSng(0)

                        For k = 0 To UBound(Waehrung, 1)

                            If Waehrung(k).Name = TabelleKosten.Rows(j).Item(5) Then
                                Faktor = Waehrung(k).Faktor
                                Exit For
                            End If
                        Next k

                        ' -1 is the marker that Kraftstoffmonatsverbrauch and
                        ' Kraftstoffjahresverbrauch test for; it turns their cost outputs into -1.
                        If Faktor = 0 Then
                            MonatVerbr(UBound(MonatVerbr, 1)).Kosten = CSng(-1)
                        Else
                            ' Only the row currency's own factor is applied here; division by the
                            ' default factor happens in the statistics methods. For example, an
                            ' amount of 50 with factor 2 is stored as 100.
                            MonatVerbr(UBound(MonatVerbr, 1)).Kosten = CSng(TabelleKosten.Rows(j).Item(4) * Faktor)
                        End If

                    Else

                        ' ReDim Preserve keeps the earlier entries while appending a new one.
                        ReDim Preserve MonatVerbr(UBound(MonatVerbr, 1) + 1)

                        MonatVerbr(UBound(MonatVerbr, 1)).Datum = CDate(TabelleKosten.Rows(j).Item(1))

                        If TabelleKosten.Rows(j).Item(2) <> "" Then
                            MonatVerbr(UBound(MonatVerbr, 1)).KmStand = CInt(TabelleKosten.Rows(j).Item(2))
                        Else
                            MonatVerbr(UBound(MonatVerbr, 1)).KmStand = 0
                        End If

                        If TabelleKosten.Rows(j).Item(3) <> "" Then
                            MonatVerbr(UBound(MonatVerbr, 1)).Liter = CSng(TabelleKosten.Rows(j).Item(3))
                        Else
                            MonatVerbr(UBound(MonatVerbr, 1)).Liter = CSng(0)
                        End If

                        Faktor = CSng(0)

                        For k = 0 To UBound(Waehrung, 1)

                            If Waehrung(k).Name = TabelleKosten.Rows(j).Item(5) Then
                                Faktor = Waehrung(k).Faktor
                                Exit For
                            End If
                        Next k

                        If Faktor = 0 Then
                            MonatVerbr(UBound(MonatVerbr, 1)).Kosten = CSng(-1)
                        Else
                            MonatVerbr(UBound(MonatVerbr, 1)).Kosten = CSng(TabelleKosten.Rows(j).Item(4) * Faktor)
                        End If

                    End If


                End If

            Next j

            ' Copies MonatVerbr into the current month's slot of JahrVerbr as four parallel
            ' arrays, with one index per fuel row.
            If Not IsNothing(MonatVerbr) Then
                For k = 0 To UBound(MonatVerbr, 1)
                    If k = 0 Then
                        ' The first element uses a plain ReDim, which replaces any previous array;
                        ' later elements grow the arrays with Preserve.
                        ReDim JahrVerbr(Datum.Month - 1).Datum(k)
                        ReDim JahrVerbr(Datum.Month - 1).KmStand(k)
                        ReDim JahrVerbr(Datum.Month - 1).Liter(k)
                        ReDim JahrVerbr(Datum.Month - 1).Kosten(k)
                    Else
                        ReDim Preserve JahrVerbr(Datum.Month - 1).Datum(k)
                        ReDim Preserve JahrVerbr(Datum.Month - 1).KmStand(k)
                        ReDim Preserve JahrVerbr(Datum.Month - 1).Liter(k)
                        ReDim Preserve JahrVerbr(Datum.Month - 1).Kosten(k)
                    End If
                    JahrVerbr(Datum.Month - 1).Datum(k) = MonatVerbr(k).Datum
                    JahrVerbr(Datum.Month - 1).KmStand(k) = MonatVerbr(k).KmStand
                    JahrVerbr(Datum.Month - 1).Liter(k) = MonatVerbr(k).Liter
                    JahrVerbr(Datum.Month - 1).Kosten(k) = MonatVerbr(k).Kosten
                Next k
            End If

        End If
    End Sub

End Module
