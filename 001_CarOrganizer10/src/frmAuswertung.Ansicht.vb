' Fills an evaluation window for one vehicle with cost and fuel figures, captions and a chart,
' based on two menu choices: month or year period, and fuel consumption or overall cost view.
' Fenster_Einstellen_Auswertung computes the figures and writes them into the value labels.
' Sprache_Einstellen_Auswertung sets every caption for the chosen language and decides which label
' rows are visible and how tall the group box is. Zeichne_Diagramm picks one of four drawing
' routines. All three read the same menu check states, so each should be called after those states
' are final. A total of -1 marks a failed sum and is shown as an error text instead of a number.
Option Strict Off
Option Explicit On

Partial Public Class frmAuswertung
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Handles four cases (month or year, fuel or overall). The fuel cases get their figures from
	''' Kraftstoffmonatsverbrauch or Kraftstoffjahresverbrauch through the locals passed in. The
	''' overall cases add the four cost sums from MonatsUebersicht or JahresUebersicht themselves.
	''' It also enables or disables the year and print controls on every call.
	''' </summary>
	Private Sub Fenster_Einstellen_Auswertung()
		Dim i As Integer
		Dim GesamtKost, Summe, KostProMonat, KostProLiter, DurchSchnVerbr, MaxVerbr, MinVerbr As Single
		Dim ZeitBerechnet As Integer
		
		' Every accumulator starts at zero. The year loop adds onto GesamtKost, and any value a
		' fuel routine leaves untouched is displayed as 0.00.
		ZeitBerechnet = 0
		
		Summe = 0
		GesamtKost = 0
		KostProMonat = 0
		KostProLiter = 0
		DurchSchnVerbr = 0
		MaxVerbr = 0
		MinVerbr = 0
		
		If mnuMonat.Checked = True Then
			If mnuKraftstVerbr.Checked = True Then
				Call Kraftstoffmonatsverbrauch(MonatVerbr, GesamtKost, KostProLiter, DurchSchnVerbr, MaxVerbr, MinVerbr)
				
				' Any total of -1 or less counts as failed. In that case both cost labels show the
				' error text in the current language, and any other language falls back to German.
				If GesamtKost > -1 Then
					lblGesamtKostWert.Text = Format(GesamtKost, "0.00")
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
				
				' The consumption figures are written even when the cost total failed. They show
				' whatever the fuel routine left in the locals.
				lblDurchSchnVerbrWert.Text = Format(DurchSchnVerbr, "0.00")
				lblMaxVerbrWert.Text = Format(MaxVerbr, "0.00")
				lblMinVerbrWert.Text = Format(MinVerbr, "0.00")
			Else
				' All four month sums must be above -1. A single failed category turns the whole
				' total into an error.
				If MonatsUebersicht.SummeTanken > -1 And MonatsUebersicht.SummeService > -1 And MonatsUebersicht.SummeFixKosten > -1 And MonatsUebersicht.SummeSonstiges > -1 Then
					' The raw sums are divided by the standard currency factor. For example, sums
					' 50 + 20 + 30 + 0 = 100 with Faktor 2 show as 50.00. In this case only the
					' total label is set, because the month overall layout hides the average row.
					GesamtKost = (MonatsUebersicht.SummeTanken + MonatsUebersicht.SummeService + MonatsUebersicht.SummeFixKosten + MonatsUebersicht.SummeSonstiges) / Optionen.StdWaehrung.Faktor
					lblGesamtKostWert.Text = Format(GesamtKost, "0.00")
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
				Call Kraftstoffjahresverbrauch(JahrVerbr, GesamtKost, KostProLiter, DurchSchnVerbr, MaxVerbr, MinVerbr)
				
				If GesamtKost > -1 Then
					lblGesamtKostWert.Text = Format(GesamtKost, "0.00")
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
				
				lblDurchSchnVerbrWert.Text = Format(DurchSchnVerbr, "0.00")
				lblMaxVerbrWert.Text = Format(MaxVerbr, "0.00")
				lblMinVerbrWert.Text = Format(MinVerbr, "0.00")
			Else
				' Walks the twelve month entries, indices 0 to 11, of JahresUebersicht. Do...Loop
				' While runs the body before testing, so index 0 is always read.
				i = 0
				Do 
					If JahresUebersicht(i).SummeTanken > -1 And JahresUebersicht(i).SummeService > -1 And JahresUebersicht(i).SummeFixKosten > -1 And JahresUebersicht(i).SummeSonstiges > -1 Then
						Summe = JahresUebersicht(i).SummeTanken + JahresUebersicht(i).SummeService + JahresUebersicht(i).SummeFixKosten + JahresUebersicht(i).SummeSonstiges
					Else
						' A failed category in any month marks that whole month as failed with the
						' -1 flag.
						Summe = -1
					End If
					
					' The first failed month stops the loop and sets GesamtKost to -1, so the
					' figures from earlier months are discarded and the error text is shown.
					If Summe = -1 Then
						GesamtKost = -1
						Exit Do
					Else
						' Only months with a positive sum count toward the average, so empty
						' months do not lower it. For example, sums 100, 0 and 200 with the rest 0
						' give GesamtKost 300 and ZeitBerechnet 2.
						If Summe > 0 Then
							ZeitBerechnet = ZeitBerechnet + 1
						End If
						
						GesamtKost = GesamtKost + Summe
					End If
					
					i = i + 1
				Loop While i <= 11
				
				If GesamtKost > -1 Then
					' If every month is zero, ZeitBerechnet stays 0. The average is then set to 0,
					' which avoids a division by zero.
					If ZeitBerechnet > 0 Then
						KostProMonat = GesamtKost / ZeitBerechnet
					Else
						KostProMonat = 0
					End If
					' The average and the total are both divided by the currency factor only after
					' the month count is taken. With Faktor 1, the example above shows 300.00 and
					' 150.00.
					KostProMonat = KostProMonat / Optionen.StdWaehrung.Faktor
					
					lblGesamtKostWert.Text = Format(GesamtKost / Optionen.StdWaehrung.Faktor, "0.00")
					lblKostDurchSchnWert.Text = Format(KostProMonat, "0.00")
				Else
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
		
		' Without the full version, the year view and printing are switched off. This runs after
		' the figures are set, whichever case was taken.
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
	''' Builds the window title from the vehicle name for Optionen.DefFzgID and from Datum. The
	''' month view adds the month name and year, and the year view adds only the year. The German,
	''' English and fallback branches use the same layout numbers, so a layout change has to be made
	''' in all three.
	''' </summary>
	Private Sub Sprache_Einstellen_Auswertung()
		Select Case Optionen.Sprache
			Case "Deutsch"
				If mnuMonat.Checked = True Then
					Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month, False) & " " & CStr(Datum.Year) & ")"
				Else
					Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & CStr(Datum.Year) & ")"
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
				' The fuel view shows every row. The average row is labelled as cost per liter,
				' and the group box is set tall enough to hold all the consumption rows.
				If mnuKraftstVerbr.Checked = True Then
					lblAuswertung.Text = "Kraftstoffverbrauch"
					
					lblGesamtKost.Text = "Gesamtkosten"
					lblGesamtKostWaehr.Text = Optionen.StdWaehrung.Name
					lblKostDurchSchn.Text = "Kosten pro Liter (Durchschnitt)"
					lblKostDurchSchnWaehr.Text = Optionen.StdWaehrung.Name
					
					' The height matches the number of visible rows: 304 for the fuel view, 72 for
					' the total alone and 128 for the total plus the average.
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
					' The month overall view shows only the total. This fits
					' Fenster_Einstellen_Auswertung, which does not fill the average label in this
					' case.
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
				
				' The group box caption follows the same month or year choice as the window title.
				If mnuMonat.Checked = True Then
					grpUebersicht.Text = "Monatsübersicht"
				Else
					grpUebersicht.Text = "Jahresübersicht"
				End If
				
			' Same decisions as the German branch, with English captions. The texts differ, but
			' the heights and visibility must stay identical.
			Case "English"
				If mnuMonat.Checked = True Then
					Me.Text = "Evaluation..." & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month, False) & " " & CStr(Datum.Year) & ")"
				Else
					Me.Text = "Evaluation..." & Erm_FzgName(Optionen.DefFzgID) & " (" & CStr(Datum.Year) & ")"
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
				' In the fuel view the average row reads as cost per liter. The currency name is
				' repeated next to both cost values.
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
					' As in the German branch, the month overall view hides every row except the
					' total.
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
				
			' Any language other than the two named ones gets the German captions and the same
			' layout.
			Case Else
				If mnuMonat.Checked = True Then
					Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & MonthName(Datum.Month, False) & " " & CStr(Datum.Year) & ")"
				Else
					Me.Text = "Auswertung..." & Erm_FzgName(Optionen.DefFzgID) & " (" & CStr(Datum.Year) & ")"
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
	''' Chooses the chart from the same two menu choices. This method tests mnuJahr, while the other
	''' two test mnuMonat, so the month and year items must be checked exclusively for the chart to
	''' match the figures.
	''' </summary>
	Private Sub Zeichne_Diagramm()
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
