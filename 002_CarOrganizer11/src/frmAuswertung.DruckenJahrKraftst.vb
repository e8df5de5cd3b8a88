' Prints the yearly fuel evaluation into a given rectangle of a print page. The upper part is a
' bar chart of consumption in litres per 100 km for each refuelling. The lower part is a
' point-and-line chart of the price per litre in the output currency. Both charts read the twelve
' entries of JahrVerbr and walk their records in the same order, giving each record a column of
' width 2 * Abstand, so a record's bar and its price point share a column. Scale tops are picked
' from fixed steps, while language, colours and value-label switches come from
' mdlDateiInOut.Optionen and GrafikOptionen.
Imports System.Drawing.Printing
Imports System.drawing.drawing2d

Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region "Drucken"
    ' alles, was zum Drucken der Grafik nötig ist, befindet sich in dieser Region

#Region "Grafiken"
    ' In dieser Region finden sich die Diagramm-Funktionen
    ' Die einzelnen Grafiken sind nach den Menüpunkten der Auswertungsseite benannt
    ' Sie befinden sich alle als Funktionen mit 3 und einem Void-Rückgabewert in der Region
    ' Gemeinsam ist ihnen, dass sie als Übergabeparameter den Ausgabebereich für die Grafik übergeben bekommen und auf diesen hinzeichnen

    ' Sprit: Graphik: Kraftstoffverbrauch / Kosten in abhängigkeit der Zeit -> Jahresausgabe
    Private Sub Drucken_Jahr_Kraftst(ByVal sender As Object, ByVal e As PrintPageEventArgs, ByVal Rahmen As Rectangle)
        ' Deklaration der Variablen
        Dim DiagrammHoehe As Single = (Rahmen.Height * 0.25) ' Pixel-Hoehe der Diagramme
        ' Used as the full diameter of each price point; the circle is offset by half of it so
        ' that it centres on its column.
        Dim PunktRadius As Single ' Radius der Datenpunkte
        Dim AnzahlDaten As Integer = 0 ' Anzahl der Daten, die ausgegeben werden sollen
        Dim AbstX As Single ' Abstand der Datenpunkte zueinander in X-Richtung
        Dim i As Integer ' Zähler für Datenpläze im Array
        Dim j As Integer ' weiterer Zähler
        Dim k As Integer ' noch ein weiterer Zähler
        Dim MaxWert As Single
        Dim MaxKraftst As Single
        Dim MaxBzWert As Single
        Dim Wert As Single
        Dim lastKm As Integer
        Dim KraftstMittel As Single
        Dim KostenMittel As Single
        Dim DruckPosX As Single
        Dim drucky As Single
        Dim Größe As SizeF
        Dim Hang As Single
        Dim y As Single ' Temporäre y-Position
        Dim Abstand As Single
        Dim PunktRadiusX As Single
        ' The pens, fonts and brushes created here are all disposed together at the end of the
        ' method.
        Dim Stift_Gitter As New Pen(Color.Black) ' Farbe der Gitterlinien
        Dim Stift_Linie As New Pen(Color.Red) ' Farbe der Verbindungslinien
        Dim Schrift_Ueberschrift As New Font("Arial", 14, FontStyle.Bold) ' Diagramm-Überschrift-Schrift
        Dim Schrift_Normal As New Font("Arial", 12) ' Normale Schrift
        Dim Schrift_Gross As New Font("Arial", 12, FontStyle.Bold) ' Große Schrift
        Dim Pinsel_Ueberschrift_Werte As New SolidBrush(Color.Black) ' Farbe der Schrift für Werte
        Dim Pinsel_Punkte As New SolidBrush(Color.Gray) ' Farbe der Punkte
        ' The page's Graphics object from the print event; it is drawn on but not disposed here.
        Dim meinPrint As Graphics = e.Graphics
        Dim Wert2 As Single
        Dim Differenz3 As Single
        Dim MaxKraftst2 As Single
        ' Größe des Bereichs für die Grafik anpassen:
        Dim StartPositionX As Single
        Dim endPositionX As Single

        ' Left and right margins are each 5% of the frame width, so a width of 1000 leaves 900
        ' between them.
        StartPositionX = Rahmen.Width * 0.05
        ' 2% of the frame height, e.g. 16 for a height of 800.
        PunktRadius = Rahmen.Height * 0.02
        endPositionX = Rahmen.Width * 0.05

        ' The upper title is placed at 5% of the height and the lower one at 50%; any language
        ' other than "English" gets the German texts.
        Select Case mdlDateiInOut.Optionen.Sprache
            Case "Deutsch"
                meinPrint.DrawString("Kraftstoffverbrauch in l / 100 km", Schrift_Ueberschrift, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
                meinPrint.DrawString("Kosten pro Liter", Schrift_Ueberschrift, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.5)
            Case "English"
                meinPrint.DrawString("Fuel consumption in ltr. / 100 km", Schrift_Ueberschrift, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
                meinPrint.DrawString("Cost per liter", Schrift_Ueberschrift, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.5)
            Case Else
                meinPrint.DrawString("Kraftstoffverbrauch in l / 100 km", Schrift_Ueberschrift, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.05, Rahmen.Top + Rahmen.Height * 0.05)
                meinPrint.DrawString("Kosten pro Liter", Schrift_Ueberschrift, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.5)
        End Select
        ' Waagrechte Achse oben
        meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.45F, Rahmen.Left + Rahmen.Width - endPositionX, Rahmen.Top + Rahmen.Height * 0.45F)
        ' Waagrechte Achse unten und senkrechte Achsen
        meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.9F, Rahmen.Left + Rahmen.Width - endPositionX, Rahmen.Top + Rahmen.Height * 0.9F)
        ' Each vertical axis spans 30% of the height (0.45 up to 0.15 and 0.9 up to 0.6), while a
        ' value at the scale top rises only DiagrammHoehe (25%), leaving headroom for value
        ' labels.
        meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.45F, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.15F)
        meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.9F, Rahmen.Left + StartPositionX, Rahmen.Top + Rahmen.Height * 0.6F)
        ' Anzahl der Daten berechnen
        For i = 0 To 11
            ' Entries without a Datum array are skipped; otherwise UBound + 1 is that entry's
            ' record count, so AnzahlDaten totals the records over all twelve entries.
            If Not IsNothing(JahrVerbr(i).Datum) Then
                AnzahlDaten += UBound(JahrVerbr(i).Datum) + 1
            End If
        Next i
        ' With no records only titles and axes are printed; the disposal at the end still runs.
        If AnzahlDaten > 0 Then
            ' Abstand der Datenpunkte berechnen
            If AnzahlDaten <= 10 Then
                ' Each record takes two units of Abstand (bar, then gap) plus one leading unit
                ' overall; below eleven records the width is split as if there were ten, e.g. 900
                ' / 21 ≈ 42.9 per unit, so few bars stay narrow.
                Abstand = (Rahmen.Width - endPositionX - StartPositionX) / (10 * 2 + 1) ' länge 10 für maximal 10 km-stände (nach jeweils 2 markierungen)
            Else
                ' With more records the units shrink, e.g. 30 records on 900 give 900 / 61 ≈ 14.8.
                Abstand = (Rahmen.Width - endPositionX - StartPositionX) / (2 * AnzahlDaten + 1)
            End If
            ' Minimum und Maximum des Kraftstoffverbrauchs auslesen:
            Call Kraftstoffjahresverbrauch(JahrVerbr, MaxKraftst, KostenMittel, KraftstMittel, MaxWert, MaxKraftst2)

            ' MaxBzWert berechnen
            ' Schritt 1: 0..5:
            If MaxWert > 0 And MaxWert <= 5 Then
                ' The scale top MaxBzWert is chosen from MaxWert as returned by
                ' Kraftstoffjahresverbrauch. Bar height is value / MaxBzWert * DiagrammHoehe, e.g.
                ' 7.5 with MaxBzWert 10 and DiagrammHoehe 200 gives 150 px.
                MaxBzWert = 5
                ' Each tick is a short stroke 1% of the width long; its label is shifted left of
                ' the axis by the measured width of a placeholder as long as the label and centred
                ' vertically on the tick, e.g. j = 3 sits 3/5 of DiagrammHoehe above the baseline
                ' at 0.45.
                For j = 1 To 5
                    drucky = Rahmen.Top + (Rahmen.Height * 0.45) - DiagrammHoehe / 5 * j
                    meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, drucky, Rahmen.Left + StartPositionX + Rahmen.Width * 0.01F, drucky)
                    meinPrint.DrawString(j, Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX - meinPrint.MeasureString("X", Schrift_Normal).Width, drucky - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                Next j
                ' Schritt 2:  5..10:
            ElseIf MaxWert > 5 And MaxWert <= 10 Then
                MaxBzWert = 10
                For j = 1 To 4
                    ' Ticks at 2.5, 5, 7.5 and 10; e.g. j = 2 lies halfway up DiagrammHoehe.
                    drucky = Rahmen.Top + (Rahmen.Height * 0.45) - DiagrammHoehe / 10 * (j * 2.5)
                    meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, drucky, Rahmen.Left + StartPositionX + Rahmen.Width * 0.01F, drucky)
                    meinPrint.DrawString(j * 2.5, Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX - meinPrint.MeasureString("X.X", Schrift_Normal).Width, drucky - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                Next j
                ' Schritt 3:  10..15:
            ElseIf MaxWert > 10 And MaxWert <= 15 Then
                MaxBzWert = 15
                ' Three ticks at 5, 10 and 15, so the top tick marks the full DiagrammHoehe.
                For j = 1 To 3
                    drucky = Rahmen.Top + (Rahmen.Height * 0.45) - DiagrammHoehe / 15 * (j * 5)
                    meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, drucky, Rahmen.Left + StartPositionX + Rahmen.Width * 0.01F, drucky)
                    meinPrint.DrawString(j * 5, Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX - meinPrint.MeasureString("XX", Schrift_Normal).Width, drucky - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                Next j
                ' Schritt 4:  15..20:
            ElseIf MaxWert > 15 And MaxWert <= 20 Then
                MaxBzWert = 20
                For j = 1 To 4
                    drucky = Rahmen.Top + (Rahmen.Height * 0.45) - DiagrammHoehe / MaxBzWert * (j * 5)
                    meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, drucky, Rahmen.Left + StartPositionX + Rahmen.Width * 0.01F, drucky)
                    meinPrint.DrawString(j * 5, Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX - meinPrint.MeasureString("XX", Schrift_Normal).Width, drucky - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                Next j
            Else
                ' Outside 0..20 no tick marks are drawn and MaxWert itself is the scale top, so a
                ' bar of value MaxWert reaches the full DiagrammHoehe.
                MaxBzWert = MaxWert
            End If
            ' MaxWert, KraftstMittel and KostenMittel are not assigned elsewhere in this method,
            ' so the bars and averages rely on their values after the Kraftstoffjahresverbrauch
            ' call; with MaxWert 0 or less no bars are drawn.
            If MaxWert > 0 Then
                ' The first bar starts one Abstand to the right of the axis.
                DruckPosX = Rahmen.Left + StartPositionX + Abstand
                Pinsel_Punkte.Color = GrafikOptionen.Farbe_Saeule_KraftstVerbr
                For i = 0 To 11
                    If Not IsNothing(JahrVerbr(i).Datum) Then
                        For j = 0 To UBound(JahrVerbr(i).Datum)
                            ' The first record of an entry has no earlier odometer reading in its
                            ' own arrays, so its distance comes from the nearest earlier entry;
                            ' for i = 0 the first record gets no bar but still occupies its
                            ' column.
                            If j = 0 Then
                                If i > 0 Then
                                    For k = i - 1 To 0 Step -1
                                        If Not IsNothing(JahrVerbr(k).KmStand) Then
                                            ' A bar is drawn only when both readings and the
                                            ' litres are positive and the reading has risen;
                                            ' otherwise the column stays empty.
                                            If JahrVerbr(i).KmStand(0) > 0 And JahrVerbr(i).Liter(0) > 0 And JahrVerbr(k).KmStand(UBound(JahrVerbr(k).KmStand)) > 0 And JahrVerbr(i).KmStand(0) > JahrVerbr(k).KmStand(UBound(JahrVerbr(k).KmStand)) Then
                                                ' Litres per distance scaled to 100 km, e.g. 45 l
                                                ' from 12,500 to 13,100 km (600 km) gives 7.5 l /
                                                ' 100 km.
                                                Wert = (100 * JahrVerbr(i).Liter(0)) / (JahrVerbr(i).KmStand(0) - JahrVerbr(k).KmStand(UBound(JahrVerbr(k).KmStand)))
                                                ' The bar top is the baseline at 0.45 minus the
                                                ' scaled height, e.g. 7.5 / 10 * 200 = 150 px above
                                                ' it; the bar is one Abstand wide.
                                                meinPrint.FillRectangle(Pinsel_Punkte, DruckPosX, Rahmen.Top + (Rahmen.Height * 0.45F) - (Wert / MaxBzWert * DiagrammHoehe), Abstand, Wert / MaxBzWert * DiagrammHoehe)
                                                meinPrint.DrawRectangle(Stift_Gitter, DruckPosX, Rahmen.Top + (Rahmen.Height * 0.45F) - (Wert / MaxBzWert * DiagrammHoehe), Abstand, Wert / MaxBzWert * DiagrammHoehe)
                                                ' The value is printed above the bar only when
                                                ' labels are switched on and a "X.XX" sample fits
                                                ' into one record column of 2 * Abstand.
                                                If mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Kraftst = True And meinPrint.MeasureString("X.XX", Schrift_Normal).Width <= 2 * Abstand Then
                                                    meinPrint.DrawString(Format(Wert, "0.00"), Schrift_Normal, Pinsel_Ueberschrift_Werte, DruckPosX, Rahmen.Top + (Rahmen.Height * 0.45) - (Wert / MaxBzWert * DiagrammHoehe) - meinPrint.MeasureString("X", Schrift_Normal).Height)
                                                End If ' Ende if
                                            End If ' Ende IF
                                            ' The search stops at the first earlier entry that has
                                            ' readings, even when its last reading fails the
                                            ' checks, so entries further back are never consulted.
                                            Exit For
                                        End If ' Ende if
                                    Next ' Ende For
                                End If
                            Else
                                ' Later records use the preceding reading of the same entry, with
                                ' the same positivity and increase checks.
                                If JahrVerbr(i).KmStand(j) > 0 And JahrVerbr(i).Liter(j) > 0 And JahrVerbr(i).KmStand(j - 1) > 0 And JahrVerbr(i).KmStand(j) > JahrVerbr(i).KmStand(j - 1) Then
                                    Wert = (100 * JahrVerbr(i).Liter(j)) / (JahrVerbr(i).KmStand(j) - JahrVerbr(i).KmStand(j - 1))
                                    meinPrint.FillRectangle(Pinsel_Punkte, DruckPosX, Rahmen.Top + (Rahmen.Height * 0.45F) - (Wert / MaxBzWert * DiagrammHoehe), Abstand, Wert / MaxBzWert * DiagrammHoehe)
                                    meinPrint.DrawRectangle(Stift_Gitter, DruckPosX, Rahmen.Top + (Rahmen.Height * 0.45F) - (Wert / MaxBzWert * DiagrammHoehe), Abstand, Wert / MaxBzWert * DiagrammHoehe)
                                    If mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Kraftst = True And meinPrint.MeasureString("X.XX", Schrift_Normal).Width <= 2 * Abstand Then
                                        meinPrint.DrawString(Format(Wert, "0.00"), Schrift_Normal, Pinsel_Ueberschrift_Werte, DruckPosX, Rahmen.Top + (Rahmen.Height * 0.45) - (Wert / MaxBzWert * DiagrammHoehe) - meinPrint.MeasureString("X", Schrift_Normal).Height)
                                    End If
                                End If
                            End If ' j = 0
                            ' The position advances for every record, drawn or not, keeping the
                            ' columns aligned with the price chart below.
                            DruckPosX += 2 * Abstand
                        Next j
                    End If
                Next i
                ' When labels are on but too wide for the columns, one average label replaces the
                ' per-bar values; it sits at 62% of the width at the height of KraftstMittel, on a
                ' white box so that bars behind it do not show through.
                If mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Kraftst = True And meinPrint.MeasureString("X.XX", Schrift_Normal).Width > 2 * Abstand Then
                    Pinsel_Punkte.Color = Color.White
                    meinPrint.FillRectangle(Pinsel_Punkte, Rahmen.Left + Rahmen.Width * 0.62F, Rahmen.Top + (Rahmen.Height * 0.43F) - (KraftstMittel / MaxBzWert * DiagrammHoehe) - meinPrint.MeasureString("X", Schrift_Normal).Height * 0.75F, meinPrint.MeasureString("Mittelwert: XX.XX l / 100 km", Schrift_Normal).Width, meinPrint.MeasureString("X", Schrift_Normal).Height * 1.5F)
                    Select Case mdlDateiInOut.Optionen.Sprache
                        Case "Deutsch"
                            meinPrint.DrawString("Mittelwert: " & Format(KraftstMittel, "0.00") & " l / 100 km", Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.43) - (KraftstMittel / MaxBzWert * DiagrammHoehe) - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                        Case "English"
                            meinPrint.DrawString("Average: " & Format(KraftstMittel, "0.00") & " l / 100 km", Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.43) - (KraftstMittel / MaxBzWert * DiagrammHoehe) - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                        Case Else
                            meinPrint.DrawString("Mittelwert: " & Format(KraftstMittel, "0.00") & " l / 100 km", Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.43) - (KraftstMittel / MaxBzWert * DiagrammHoehe) - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                    End Select
                End If
            End If
            ' The highest price per litre is recomputed here from the records, replacing what the
            ' earlier call left in MaxKraftst; records without litres are ignored so that nothing
            ' is divided by zero.
            MaxKraftst = 0
            For i = 0 To 11
                If Not IsNothing(JahrVerbr(i).Datum) Then
                    For j = 0 To UBound(JahrVerbr(i).Datum)
                        If JahrVerbr(i).Liter(j) > 0 Then
                            If JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j) > MaxKraftst Then
                                MaxKraftst = JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j)
                            End If ' Max Kaftstoffverbrauch
                        End If ' Liter > 0 
                    Next ' Next j
                End If ' If Date
            Next ' Next i
            ' Umwandeln in Ausgabewährung:
            MaxKraftst = MaxKraftst / mdlDateiInOut.Optionen.StdWaehrung.Faktor

            ' MaxBzWert berechnen
            ' Schritt 1: 0..1:
            If MaxKraftst > 0 And MaxKraftst <= 1 Then
                ' A top of 1 with four ticks in steps of 0.25.
                MaxBzWert = 1
                For j = 1 To 4
                    drucky = Rahmen.Top + (Rahmen.Height * 0.9) - DiagrammHoehe / 1 * j * 0.25
                    meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, drucky, Rahmen.Left + StartPositionX + Rahmen.Width * 0.01F, drucky)
                    meinPrint.DrawString(j * 0.25, Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX - meinPrint.MeasureString("X.XX", Schrift_Normal).Width, drucky - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                Next j
                ' Schritt 2:  1..2:
            ElseIf MaxKraftst > 1 And MaxKraftst <= 2 Then
                ' Prices are in the output currency after division by StdWaehrung.Faktor; e.g. 90
                ' for 60 l is 1.5, which with factor 1 lands here, giving a top of 2 and ticks at
                ' 0.5, 1, 1.5 and 2.
                MaxBzWert = 2
                For j = 1 To 4
                    drucky = Rahmen.Top + (Rahmen.Height * 0.9) - DiagrammHoehe / MaxBzWert * (j * 0.5)
                    meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, drucky, Rahmen.Left + StartPositionX + Rahmen.Width * 0.01F, drucky)
                    meinPrint.DrawString(j * 0.5, Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX - meinPrint.MeasureString("X.X", Schrift_Normal).Width, drucky - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                Next j
                ' Schritt 3: 2..3:
            ElseIf MaxKraftst > 2 And MaxKraftst <= 3 Then
                ' Ticks at whole units 1, 2 and 3.
                MaxBzWert = 3
                For j = 1 To 3
                    drucky = Rahmen.Top + (Rahmen.Height * 0.9) - DiagrammHoehe / MaxBzWert * j
                    meinPrint.DrawLine(Stift_Gitter, Rahmen.Left + StartPositionX, drucky, Rahmen.Left + StartPositionX + Rahmen.Width * 0.01F, drucky)
                    meinPrint.DrawString(j, Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + StartPositionX - meinPrint.MeasureString("X", Schrift_Normal).Width, drucky - meinPrint.MeasureString("X", Schrift_Normal).Height / 2)
                Next j
            Else
                ' Above 3, or at 0 and below, no ticks are drawn and the maximum itself becomes
                ' the top.
                MaxBzWert = MaxKraftst
            End If
            ' Without a positive maximum neither points, lines nor average are drawn.
            If MaxKraftst > 0 Then
                Pinsel_Punkte.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                Stift_Linie.Color = GrafikOptionen.Farbe_Linie_KraftstKosten
                ' Points sit 1.5 Abstand past the axis, the centre of the bar that starts at one
                ' Abstand and is one Abstand wide, so each price lies under its own record's bar.
                DruckPosX = Rahmen.Left + StartPositionX + (Abstand * 1.5)
                For i = 0 To 11
                    If Not IsNothing(JahrVerbr(i).Datum) Then
                        For j = 0 To UBound(JahrVerbr(i).Datum)
                            ' A cost of -1 or less marks a record without a price and gets no
                            ' point; the litres must be positive for the division.
                            If JahrVerbr(i).Kosten(j) > -1 And JahrVerbr(i).Liter(j) > 0 Then
                                Wert = JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j)
                                ' Umrechnen in Ausgabewährung:
                                Wert = Wert / mdlDateiInOut.Optionen.StdWaehrung.Faktor
                                ' The circle is offset by half its size so that its centre lies on
                                ' the column and at the scaled price above the baseline at 0.9.
                                meinPrint.FillEllipse(Pinsel_Punkte, DruckPosX - PunktRadius / 2, Rahmen.Top + (Rahmen.Height * 0.9F) - (Wert / MaxBzWert * DiagrammHoehe) - PunktRadius / 2, PunktRadius, PunktRadius)
                                meinPrint.DrawEllipse(Stift_Linie, DruckPosX - PunktRadius / 2, Rahmen.Top + (Rahmen.Height * 0.9F) - (Wert / MaxBzWert * DiagrammHoehe) - PunktRadius / 2, PunktRadius, PunktRadius)
                                ' The label is centred over the point by half the "X.XX" width,
                                ' with its lower edge 2 px above the point's centre; it uses the
                                ' same fit rule as the bars.
                                If mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Kraftst = True And meinPrint.MeasureString("X.XX", Schrift_Normal).Width <= 2 * Abstand Then
                                    meinPrint.DrawString(Format(Wert, "0.00"), Schrift_Normal, Pinsel_Ueberschrift_Werte, DruckPosX - meinPrint.MeasureString("X.XX", Schrift_Normal).Width / 2, Rahmen.Top + (Rahmen.Height * 0.9) - (Wert / MaxBzWert * DiagrammHoehe) - meinPrint.MeasureString("X", Schrift_Normal).Height - 2)
                                End If ' Ende if
                            End If ' Ende Kosten > -1 
                            ' Advances for every record, so the point columns match the bar
                            ' columns.
                            DruckPosX += 2 * Abstand
                        Next j
                    End If
                Next i
                ' A second pass over the same columns draws the connecting lines; each record is
                ' joined to the column 2 * Abstand to its left, where the previous record's point
                ' was placed, even across entry boundaries.
                DruckPosX = Rahmen.Left + StartPositionX + (Abstand * 1.5)
                For i = 0 To 11
                    If Not IsNothing(JahrVerbr(i).Datum) Then
                        For j = 0 To UBound(JahrVerbr(i).Datum)
                            ' Nur, wenn Daten vorliegen:
                            If j = 0 Then
                                If i > 0 Then
                                    For k = i - 1 To 0 Step -1
                                        ' For the first record of an entry, the left endpoint is
                                        ' the last record of the nearest earlier entry with data;
                                        ' the search stops there even if that record fails the
                                        ' price checks, and then no line is drawn.
                                        If Not IsNothing(JahrVerbr(k).Datum) Then
                                            ' Both endpoints need positive litres and a cost above
                                            ' -1, so a record without a price breaks the line on
                                            ' both sides.
                                            If JahrVerbr(k).Liter(UBound(JahrVerbr(k).Liter)) > 0 And JahrVerbr(i).Liter(0) > 0 And JahrVerbr(k).Kosten(UBound(JahrVerbr(k).Kosten)) > -1 And JahrVerbr(i).Kosten(0) > -1 Then
                                                Wert = JahrVerbr(k).Kosten(UBound(JahrVerbr(k).Kosten)) / JahrVerbr(k).Liter(UBound(JahrVerbr(k).Liter))
                                                Wert = Wert / mdlDateiInOut.Optionen.StdWaehrung.Faktor
                                                Wert2 = JahrVerbr(i).Kosten(0) / JahrVerbr(i).Liter(0)
                                                Wert2 = Wert2 / mdlDateiInOut.Optionen.StdWaehrung.Faktor
                                                meinPrint.DrawLine(Stift_Linie, DruckPosX - 2 * Abstand, Rahmen.Top + (Rahmen.Height * 0.9F) - (Wert / MaxBzWert * DiagrammHoehe), DruckPosX, Rahmen.Top + (Rahmen.Height * 0.9F) - (Wert2 / MaxBzWert * DiagrammHoehe))
                                            End If
                                            Exit For
                                        End If
                                    Next k
                                End If
                            Else
                                ' Within an entry, record j - 1 provides the left endpoint.
                                If JahrVerbr(i).Liter(j) > 0 And JahrVerbr(i).Liter(j - 1) > 0 And JahrVerbr(i).Kosten(j) > -1 And JahrVerbr(i).Kosten(j - 1) > -1 Then
                                    Wert = JahrVerbr(i).Kosten(j - 1) / JahrVerbr(i).Liter(j - 1)
                                    Wert = Wert / mdlDateiInOut.Optionen.StdWaehrung.Faktor
                                    Wert2 = JahrVerbr(i).Kosten(j) / JahrVerbr(i).Liter(j)
                                    Wert2 = Wert2 / mdlDateiInOut.Optionen.StdWaehrung.Faktor
                                    meinPrint.DrawLine(Stift_Linie, DruckPosX - 2 * Abstand, Rahmen.Top + (Rahmen.Height * 0.9F) - (Wert / MaxBzWert * DiagrammHoehe), DruckPosX, Rahmen.Top + (Rahmen.Height * 0.9F) - (Wert2 / MaxBzWert * DiagrammHoehe))
                                End If
                            End If ' j = 0
                            ' Same advance as in the point pass, so line ends meet the point
                            ' centres.
                            DruckPosX += 2 * Abstand
                        Next j
                    End If
                Next i
                ' The dashed average line runs from 5% inside the left axis to 5% before the right
                ' end, and its label sits just below it on a white box; the dash style is set only
                ' after all the solid connecting lines are drawn.
                If KostenMittel > -1 Then
                    Stift_Linie.Color = GrafikOptionen.Farbe_Linie_Mittelwert
                    Stift_Linie.DashStyle = DashStyle.Dash
                    meinPrint.DrawLine(Stift_Linie, Rahmen.Left + StartPositionX + Rahmen.Width * 0.05F, Rahmen.Top + (Rahmen.Height * 0.9F) - (KostenMittel / MaxBzWert * DiagrammHoehe), Rahmen.Left + Rahmen.Width - endPositionX - Rahmen.Width * 0.05F, Rahmen.Top + (Rahmen.Height * 0.9F) - (KostenMittel / MaxBzWert * DiagrammHoehe))
                    Pinsel_Punkte.Color = Color.White
                    meinPrint.FillRectangle(Pinsel_Punkte, Rahmen.Left + Rahmen.Width * 0.62F, Rahmen.Top + (Rahmen.Height * 0.9F) - (KostenMittel / MaxBzWert * DiagrammHoehe) + meinPrint.MeasureString("X", Schrift_Normal).Height * 0.3F, meinPrint.MeasureString("Mittelwert: X.XX XXX/l", Schrift_Normal).Width, meinPrint.MeasureString("X", Schrift_Normal).Height)
                    Select Case mdlDateiInOut.Optionen.Sprache
                        Case "Deutsch"
                            meinPrint.DrawString("Mittelwert: " & Format(KostenMittel, "0.00") & " " & mdlDateiInOut.Optionen.StdWaehrung.Name & " / l", Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.9) - (KostenMittel / MaxBzWert * DiagrammHoehe) + meinPrint.MeasureString("X", Schrift_Normal).Height * 0.3)
                        Case "English"
                            meinPrint.DrawString("Average: " & Format(KostenMittel, "0.00") & " " & mdlDateiInOut.Optionen.StdWaehrung.Name & " / l", Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.9) - (KostenMittel / MaxBzWert * DiagrammHoehe) + meinPrint.MeasureString("X", Schrift_Normal).Height * 0.3)
                        Case Else
                            meinPrint.DrawString("Mittelwert: " & Format(KostenMittel, "0.00") & " " & mdlDateiInOut.Optionen.StdWaehrung.Name & " / l", Schrift_Normal, Pinsel_Ueberschrift_Werte, Rahmen.Left + Rahmen.Width * 0.62, Rahmen.Top + (Rahmen.Height * 0.9) - (KostenMittel / MaxBzWert * DiagrammHoehe) + meinPrint.MeasureString("X", Schrift_Normal).Height * 0.3)
                    End Select
                End If 'Mittelwert
            End If 'MaxBzWert
        End If 'Datenanzahl
        ' Releases the drawing objects created in this method; no branch returns early, so this
        ' runs on every path.
        Stift_Gitter.Dispose() : Stift_Linie.Dispose() : Schrift_Ueberschrift.Dispose() : Schrift_Normal.Dispose() : Schrift_Gross.Dispose() : Pinsel_Ueberschrift_Werte.Dispose() : Pinsel_Punkte.Dispose()
    End Sub

#End Region

#End Region

End Class
