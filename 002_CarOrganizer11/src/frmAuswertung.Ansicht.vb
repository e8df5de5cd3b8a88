' Fills the evaluation window: it computes and formats cost and fuel-consumption figures into the
' result labels, localises captions and resizes the layout, and picks which chart routine to run.
' Two menu check states drive all three routines: mnuMonat (or mnuJahr) chooses a monthly or a
' yearly period, and mnuKraftstVerbr chooses fuel consumption over the overall cost view, giving
' four modes. The figures come from shared state outside these routines: MonatVerbr, JahrVerbr,
' MonatsUebersicht, JahresUebersicht, Optionen and Datum. A value of -1 in a cost sum or total
' marks a failed calculation, and the label then shows a localised error word instead of a number.
Imports System.Drawing.Drawing2D

Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Writes the numbers for the current mode into the value labels, then enables or disables the
    ''' yearly view and printing. Fuel modes hand the work to the consumption routines. Overall
    ''' modes add the four cost categories from the month or year summaries. Money totals are shown
    ''' with two decimals in the currency held in Optionen.StdWaehrung.
    ''' </summary>
    Private Sub Fenster_Einstellen_Auswertung()
        Dim CntMonat, CntJahr As Integer
        Dim SummeGes, Gesamtkosten, KostProLiter, KostProMonat As Single
        Dim DurchschnVerbr, MaxVerbr, MinVerbr As Single

        ' Resetting to zero makes a mode that never touches a variable format 0.00. The yearly
        ' loop also depends on Gesamtkosten and CntJahr starting at zero, because it adds to them.
        CntJahr = 0
        SummeGes = 0
        Gesamtkosten = 0
        KostProMonat = 0
        KostProLiter = 0
        DurchschnVerbr = 0
        MaxVerbr = 0
        MinVerbr = 0

        ' Any state other than mnuMonat checked is treated as the yearly period here.
        If mnuMonat.Checked = True Then
            If mnuKraftstVerbr.Checked = True Then
                ' The monthly consumption data in MonatVerbr goes to Kraftstoffmonatsverbrauch,
                ' and the six variables after it carry back the total cost, cost per litre, and
                ' average, maximum and minimum consumption. They are formatted exactly as they
                ' come back, with no currency factor applied in this routine.
                Call Kraftstoffmonatsverbrauch(MonatVerbr, Gesamtkosten, KostProLiter, DurchschnVerbr, MaxVerbr, MinVerbr)

                ' A total of -1 or lower counts as failure. In that case both money labels get the
                ' error word, while the three consumption labels below are still filled from
                ' whatever values came back.
                If (Gesamtkosten > -1) Then
                    lblGesamtKostWert.Text = Format(Gesamtkosten, "0.00")
                    lblKostDurchSchnWert.Text = Format(KostProLiter, "0.00")
                Else
                    ' Any language other than "Deutsch" or "English" falls back to the German
                    ' error word.
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            lblGesamtKostWert.Text = "Fehler"
                            lblKostDurchSchnWert.Text = "Fehler"
                        Case "English"
                            lblGesamtKostWert.Text = "Error"
                            lblKostDurchSchnWert.Text = "Error"
                        Case Else
                            lblKostDurchSchnWert.Text = "Fehler"
                            lblGesamtKostWert.Text = "Fehler"
                    End Select
                End If
                lblDurchSchnVerbrWert.Text = Format(DurchschnVerbr, "0.00")
                lblMaxVerbrWert.Text = Format(MaxVerbr, "0.00")
                lblMinVerbrWert.Text = Format(MinVerbr, "0.00")
            Else
                ' Each of the four monthly category sums must be above -1. If even one is -1, the
                ' whole total is reported as an error rather than a partial sum.
                If (MonatsUebersicht.SummeTanken > -1 And MonatsUebersicht.SummeService > -1 And MonatsUebersicht.SummeFixKosten > -1 And _
                    MonatsUebersicht.SummeSonstiges > -1) Then

                    ' The raw category sum is divided by the currency factor for display. For
                    ' example, sums of 50, 20, 30 and 0 with a factor of 2 show 50.00. No average
                    ' label is set in this mode, because the layout hides it.
                    Gesamtkosten = (MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + MonatsUebersicht.SummeFixKosten + _
                    MonatsUebersicht.SummeSonstiges) / Optionen.StdWaehrung.Faktor

                    lblGesamtKostWert.Text = Format(Gesamtkosten, "0.00")
                Else
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            lblGesamtKostWert.Text = "Fehler"
                        Case "English"
                            lblGesamtKostWert.Text = "Error"
                        Case Else
                            lblGesamtKostWert.Text = "Fehler"
                    End Select
                End If
            End If
        Else
            If mnuKraftstVerbr.Checked = True Then
                ' Same contract as the monthly fuel call, but over JahrVerbr, so the labels show
                ' figures for the whole year.
                Call Kraftstoffjahresverbrauch(JahrVerbr, Gesamtkosten, KostProLiter, DurchschnVerbr, MaxVerbr, MinVerbr)

                If Gesamtkosten > -1 Then
                    lblGesamtKostWert.Text = Format(Gesamtkosten, "0.00")
                    lblKostDurchSchnWert.Text = Format(KostProLiter, "0.00")
                Else
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            lblGesamtKostWert.Text = "Fehler"
                            lblKostDurchSchnWert.Text = "Fehler"
                        Case "English"
                            lblGesamtKostWert.Text = "Error"
                            lblKostDurchSchnWert.Text = "Error"
                        Case Else
                            lblKostDurchSchnWert.Text = "Fehler"
                            lblGesamtKostWert.Text = "Fehler"
                    End Select
                End If
                lblDurchSchnVerbrWert.Text = Format(DurchschnVerbr, "0.00")
                lblMaxVerbrWert.Text = Format(MaxVerbr, "0.00")
                lblMinVerbrWert.Text = Format(MinVerbr, "0.00")
            Else
                ' Walks all twelve entries of JahresUebersicht, index 0 to 11, building a yearly
                ' total and counting the months that have any cost.
                For CntMonat = 0 To 11
                    ' A month counts as valid only when all four of its category sums are above
                    ' -1. Otherwise it is marked with the -1 sentinel.
                    If (JahresUebersicht(CntMonat).SummeTanken > -1 And JahresUebersicht(CntMonat).SummeService > -1 And _
                        JahresUebersicht(CntMonat).SummeFixKosten > -1 And JahresUebersicht(CntMonat).SummeSonstiges > -1) Then

                        SummeGes = JahresUebersicht(CntMonat).SummeTanken + JahresUebersicht(CntMonat).SummeService + _
                        JahresUebersicht(CntMonat).SummeFixKosten + JahresUebersicht(CntMonat).SummeSonstiges
                    Else
                        SummeGes = -1
                    End If
                    ' The first invalid month stops the loop and turns the whole year into an
                    ' error, so later months are never added.
                    If SummeGes = -1 Then
                        Gesamtkosten = -1
                        Exit For
                    End If
                    ' Only months whose sum is above zero count toward the average. Empty months
                    ' add nothing and do not dilute the per-month figure.
                    If SummeGes > 0 Then CntJahr = CntJahr + 1
                    Gesamtkosten = Gesamtkosten + SummeGes
                Next

                ' Example: month sums of 100, 0 and 200, with the other nine at 0, give a total of
                ' 300 and CntJahr of 2. The average is then 150, and with a factor of 2 the labels
                ' read 150.00 total and 75.00 per month.
                If (Gesamtkosten > -1) Then
                    ' When no month has a positive sum, the average is forced to 0, which avoids
                    ' dividing by a count of zero.
                    If CntJahr > 0 Then
                        KostProMonat = Gesamtkosten / CntJahr
                    Else
                        KostProMonat = 0
                    End If
                    ' Conversion by the currency factor happens only at the end. Both the average
                    ' and the displayed total are divided once, while Gesamtkosten itself stays in
                    ' the raw unit.
                    KostProMonat = KostProMonat / Optionen.StdWaehrung.Faktor
                    lblGesamtKostWert.Text = Format(Gesamtkosten / Optionen.StdWaehrung.Faktor, "0.00")
                    lblKostDurchSchnWert.Text = Format(KostProMonat, "0.00")
                Else
                    ' In the error case both labels show the localised error word, and anything
                    ' summed before the failing month is thrown away.
                    Select Case Optionen.Sprache
                        Case "Deutsch"
                            lblGesamtKostWert.Text = "Fehler"
                            lblKostDurchSchnWert.Text = "Fehler"
                        Case "English"
                            lblGesamtKostWert.Text = "Error"
                            lblKostDurchSchnWert.Text = "Error"
                        Case Else
                            lblGesamtKostWert.Text = "Fehler"
                            lblKostDurchSchnWert.Text = "Fehler"
                    End Select
                End If
            End If
        End If

        ' Without the full version, the yearly period and both print commands are disabled. This
        ' runs after the figures are shown, so it applies in every mode.
        If Optionen.Vollversion = False Then
            mnuJahr.Enabled = False
            mnuDrucken.Enabled = False
            cmdDrucken.Enabled = False
        Else
            mnuJahr.Enabled = True
            mnuDrucken.Enabled = True
            cmdDrucken.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Sets every caption for the current language and mode, and chooses which rows of
    ''' grpUebersicht are visible. The "Deutsch" block and the Case Else block hold the same texts,
    ''' so German is the default for any unknown language setting. Changes to one block have to be
    ''' copied into the others to keep the languages in step.
    ''' </summary>
    Private Sub Sprache_Einstellen_Auswertung()
        Select Case Optionen.Sprache
            Case "Deutsch"
                If mnuMonat.Checked = True Then
                    ' The window title joins a prefix, the name returned by Erm_FzgName for
                    ' Optionen.DefFzgID, and the period. A monthly view adds the month name of
                    ' Datum, which the VB MonthName function gives in the current culture, while a
                    ' yearly view shows the year only.
                    Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                Else
                    Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & Datum.Year & ")"
                End If
                mnuDatei.Text = "Datei"
                mnuDrucken.Text = "Drucken"
                mnuBeenden.Text = "Beenden"
                mnuExtras.Text = "Extras"
                mnuZeitraum.Text = "Zeitraum"
                mnuMonat.Text = "Monatsübersicht"
                mnuJahr.Text = "Jahresübersicht"
                mnuAnsicht.Text = "Ansicht"
                mnuKraftstVerbr.Text = "Kraftstoffverbrauch"
                mnuGesamt.Text = "Gesamtübersicht"
                mnuOptionen.Text = "Optionen"
                cmdDrucken.Text = "Drucken"
                cmdOK.Text = "OK"
                ' The fuel mode shows all four rows: cost per litre plus average, maximum and
                ' minimum consumption. Its group box is 304 high to fit them.
                If mnuKraftstVerbr.Checked = True Then
                    lblAuswertung.Text = "Kraftstoffverbrauch"
                    lblGesamtKost.Text = "Gesamtkosten"
                    lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                    lblKostDurchSchn.Text = "Kosten pro Liter (Durchschnitt)"
                    lblKostDurchSchnWaehr.Text = Optionen.StdWaehrung.Name
                    ' The group heights go with the visible rows: 304 for fuel, 128 for the yearly
                    ' overall view with its per-month average, and 72 for the monthly overall
                    ' view, which shows only the total.
                    grpUebersicht.Height = 304
                    lblKostDurchSchn.Visible = True
                    lblKostDurchSchnWert.Visible = True
                    lblKostDurchSchnWaehr.Visible = True
                    lblDurchSchnVerbr.Visible = True
                    lblDurchSchnVerbrWert.Visible = True
                    lblDurchSchnVerbrEinheit.Visible = True
                    lblDurchSchnVerbr.Text = "Durchschnitts-verbrauch"
                    lblMaxVerbr.Visible = True
                    lblMaxVerbrWert.Visible = True
                    lblMaxVerbrEinheit.Visible = True
                    lblMaxVerbr.Text = "Maximal-verbrauch"
                    lblMinVerbr.Visible = True
                    lblMinVerbrWert.Visible = True
                    lblMinVerbrEinheit.Visible = True
                    lblMinVerbr.Text = "Minimal-verbrauch"
                Else
                    ' The monthly overall view hides every row except the total, which matches the
                    ' calculation routine setting no average for that mode.
                    If mnuMonat.Checked = True Then
                        lblAuswertung.Text = "Gesamtübersicht"
                        lblGesamtKost.Text = "Gesamtkosten"
                        lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                        grpUebersicht.Height = 72
                        lblKostDurchSchn.Visible = False
                        lblKostDurchSchnWert.Visible = False
                        lblKostDurchSchnWaehr.Visible = False
                        lblDurchSchnVerbr.Visible = False
                        lblDurchSchnVerbrWert.Visible = False
                        lblDurchSchnVerbrEinheit.Visible = False
                        lblMaxVerbr.Visible = False
                        lblMaxVerbrWert.Visible = False
                        lblMaxVerbrEinheit.Visible = False
                        lblMinVerbr.Visible = False
                        lblMinVerbrWert.Visible = False
                        lblMinVerbrEinheit.Visible = False
                    Else
                        ' The yearly overall view shows the average row, relabelled as cost per
                        ' month, to hold the value the yearly loop computes.
                        lblAuswertung.Text = "Gesamtübersicht"
                        lblGesamtKost.Text = "Gesamtkosten"
                        lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                        lblKostDurchSchn.Text = "Kosten pro Monat (Durchschnitt)"
                        lblKostDurchSchnWaehr.Text = Optionen.StdWaehrung.Name
                        grpUebersicht.Height = 128
                        lblKostDurchSchn.Visible = True
                        lblKostDurchSchnWert.Visible = True
                        lblKostDurchSchnWaehr.Visible = True
                        lblDurchSchnVerbr.Visible = False
                        lblDurchSchnVerbrWert.Visible = False
                        lblDurchSchnVerbrEinheit.Visible = False
                        lblMaxVerbr.Visible = False
                        lblMaxVerbrWert.Visible = False
                        lblMaxVerbrEinheit.Visible = False
                        lblMinVerbr.Visible = False
                        lblMinVerbrWert.Visible = False
                        lblMinVerbrEinheit.Visible = False
                    End If
                End If
                ' The group box title follows the period only and does not depend on the fuel or
                ' overall choice.
                If mnuMonat.Checked = True Then
                    grpUebersicht.Text = "Monatsübersicht"
                Else
                    grpUebersicht.Text = "Jahresübersicht"
                End If
            ' English captions, using the same layout rules as the German block.
            Case "English"
                If mnuMonat.Checked = True Then
                    Me.Text = "Evaluation..." & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                Else
                    Me.Text = "Evaluation..." & Erm_FzgName(Optionen.DefFzgID) & " (" & Datum.Year & ")"
                End If
                mnuDatei.Text = "File"
                mnuDrucken.Text = "Print"
                mnuBeenden.Text = "Exit"
                mnuExtras.Text = "Tools"
                mnuZeitraum.Text = "Period of time"
                mnuMonat.Text = "Monthly overview"
                mnuJahr.Text = "Yearly overview"
                mnuAnsicht.Text = "View"
                mnuKraftstVerbr.Text = "Fuel consumtion"
                mnuGesamt.Text = "Overall view"
                mnuOptionen.Text = "Options"
                cmdDrucken.Text = "Print"
                cmdOK.Text = "OK"
                If mnuKraftstVerbr.Checked = True Then
                    lblAuswertung.Text = "Fuel consumption"
                    lblGesamtKost.Text = "Overall cost"
                    lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                    lblKostDurchSchn.Text = "Cost per Liter (average)"
                    lblKostDurchSchnWaehr.Text = Optionen.StdWaehrung.Name
                    grpUebersicht.Height = 304
                    lblKostDurchSchn.Visible = True
                    lblKostDurchSchnWert.Visible = True
                    lblKostDurchSchnWaehr.Visible = True
                    lblDurchSchnVerbr.Visible = True
                    lblDurchSchnVerbrWert.Visible = True
                    lblDurchSchnVerbrEinheit.Visible = True
                    lblDurchSchnVerbr.Text = "Average-consumption"
                    lblMaxVerbr.Visible = True
                    lblMaxVerbrWert.Visible = True
                    lblMaxVerbrEinheit.Visible = True
                    lblMaxVerbr.Text = "Maximum-consumption"
                    lblMinVerbr.Visible = True
                    lblMinVerbrWert.Visible = True
                    lblMinVerbrEinheit.Visible = True
                    lblMinVerbr.Text = "Minimum-consumption"
                Else
                    If mnuMonat.Checked = True Then
                        lblAuswertung.Text = "Overall view"
                        lblGesamtKost.Text = "Overall cost"
                        lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                        grpUebersicht.Height = 72
                        lblKostDurchSchn.Visible = False
                        lblKostDurchSchnWert.Visible = False
                        lblKostDurchSchnWaehr.Visible = False
                        lblDurchSchnVerbr.Visible = False
                        lblDurchSchnVerbrWert.Visible = False
                        lblDurchSchnVerbrEinheit.Visible = False
                        lblMaxVerbr.Visible = False
                        lblMaxVerbrWert.Visible = False
                        lblMaxVerbrEinheit.Visible = False
                        lblMinVerbr.Visible = False
                        lblMinVerbrWert.Visible = False
                        lblMinVerbrEinheit.Visible = False
                    Else
                        lblAuswertung.Text = "Overall view"
                        lblGesamtKost.Text = "Overall cost"
                        lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                        lblKostDurchSchn.Text = "Cost per month (average)"
                        lblKostDurchSchnWaehr.Text = Optionen.StdWaehrung.Name
                        grpUebersicht.Height = 128
                        lblKostDurchSchn.Visible = True
                        lblKostDurchSchnWert.Visible = True
                        lblKostDurchSchnWaehr.Visible = True
                        lblDurchSchnVerbr.Visible = False
                        lblDurchSchnVerbrWert.Visible = False
                        lblDurchSchnVerbrEinheit.Visible = False
                        lblMaxVerbr.Visible = False
                        lblMaxVerbrWert.Visible = False
                        lblMaxVerbrEinheit.Visible = False
                        lblMinVerbr.Visible = False
                        lblMinVerbrWert.Visible = False
                        lblMinVerbrEinheit.Visible = False
                    End If
                End If
                If mnuMonat.Checked = True Then
                    grpUebersicht.Text = "Monthly overview"
                Else
                    grpUebersicht.Text = "Yearly overview"
                End If
            ' Fallback for any other language: German texts and the same layout, line for line
            ' like the "Deutsch" block.
            Case Else
                If mnuMonat.Checked = True Then
                    Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month) & " " & Datum.Year & ")"
                Else
                    Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & Datum.Year & ")"
                End If
                mnuDatei.Text = "Datei"
                mnuDrucken.Text = "Drucken"
                mnuBeenden.Text = "Beenden"
                mnuExtras.Text = "Extras"
                mnuZeitraum.Text = "Zeitraum"
                mnuMonat.Text = "Monatsübersicht"
                mnuJahr.Text = "Jahresübersicht"
                mnuAnsicht.Text = "Ansicht"
                mnuKraftstVerbr.Text = "Kraftstoffverbrauch"
                mnuGesamt.Text = "Gesamtübersicht"
                mnuOptionen.Text = "Optionen"
                cmdDrucken.Text = "Drucken"
                cmdOK.Text = "OK"
                If mnuKraftstVerbr.Checked = True Then
                    lblAuswertung.Text = "Kraftstoffverbrauch"
                    lblGesamtKost.Text = "Gesamtkosten"
                    lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                    lblKostDurchSchn.Text = "Kosten pro Liter (Durchschnitt)"
                    lblKostDurchSchnWaehr.Text = Optionen.StdWaehrung.Name
                    grpUebersicht.Height = 304
                    lblKostDurchSchn.Visible = True
                    lblKostDurchSchnWert.Visible = True
                    lblKostDurchSchnWaehr.Visible = True
                    lblDurchSchnVerbr.Visible = True
                    lblDurchSchnVerbrWert.Visible = True
                    lblDurchSchnVerbrEinheit.Visible = True
                    lblDurchSchnVerbr.Text = "Durchschnitts-verbrauch"
                    lblMaxVerbr.Visible = True
                    lblMaxVerbrWert.Visible = True
                    lblMaxVerbrEinheit.Visible = True
                    lblMaxVerbr.Text = "Maximal-verbrauch"
                    lblMinVerbr.Visible = True
                    lblMinVerbrWert.Visible = True
                    lblMinVerbrEinheit.Visible = True
                    lblMinVerbr.Text = "Minimal-verbrauch"
                Else
                    If mnuMonat.Checked = True Then
                        lblAuswertung.Text = "Gesamtübersicht"
                        lblGesamtKost.Text = "Gesamtkosten"
                        lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                        grpUebersicht.Height = 72
                        lblKostDurchSchn.Visible = False
                        lblKostDurchSchnWert.Visible = False
                        lblKostDurchSchnWaehr.Visible = False
                        lblDurchSchnVerbr.Visible = False
                        lblDurchSchnVerbrWert.Visible = False
                        lblDurchSchnVerbrEinheit.Visible = False
                        lblMaxVerbr.Visible = False
                        lblMaxVerbrWert.Visible = False
                        lblMaxVerbrEinheit.Visible = False
                        lblMinVerbr.Visible = False
                        lblMinVerbrWert.Visible = False
                        lblMinVerbrEinheit.Visible = False
                    Else
                        lblAuswertung.Text = "Gesamtübersicht"
                        lblGesamtKost.Text = "Gesamtkosten"
                        lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
                        lblKostDurchSchn.Text = "Kosten pro Monat (Durchschnitt)"
                        lblKostDurchSchnWaehr.Text = Optionen.StdWaehrung.Name
                        grpUebersicht.Height = 128
                        lblKostDurchSchn.Visible = True
                        lblKostDurchSchnWert.Visible = True
                        lblKostDurchSchnWaehr.Visible = True
                        lblDurchSchnVerbr.Visible = False
                        lblDurchSchnVerbrWert.Visible = False
                        lblDurchSchnVerbrEinheit.Visible = False
                        lblMaxVerbr.Visible = False
                        lblMaxVerbrWert.Visible = False
                        lblMaxVerbrEinheit.Visible = False
                        lblMinVerbr.Visible = False
                        lblMinVerbrWert.Visible = False
                        lblMinVerbrEinheit.Visible = False
                    End If
                End If
                If mnuMonat.Checked = True Then
                    grpUebersicht.Text = "Monatsübersicht"
                Else
                    grpUebersicht.Text = "Jahresübersicht"
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Runs one of four drawing routines, chosen by the period and view menus.
    ''' </summary>
    Private Sub Zeichne_Diagramm()

        ' Here the period test uses mnuJahr, while the other two routines test mnuMonat. Chart and
        ' figures therefore describe the same period only while exactly one of the two menu items
        ' is checked.
        If mnuJahr.Checked = True Then
            If mnuKraftstVerbr.Checked = True Then
                Call Zeichne_Jahr_Kraftst()
            Else
                Call Zeichne_Jahr_Gesamt()
            End If
        Else
            If mnuKraftstVerbr.Checked = True Then
                Call Zeichne_Monat_Kraftst()
            Else
                Call Zeichne_Monat_Gesamt()
            End If
        End If
    End Sub
End Class
