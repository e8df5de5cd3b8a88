Imports System.IO
Imports System.Drawing.Printing

' The tests of FahrtenbuchTests that are the same in both parts.
Partial Public Class FahrtenbuchTests

    ' Menu "Fahrtenbuch": a message without a vehicle; with one, the notice comes first while its option is on, not when off.
    <Fact> Sub Oeffnen_mit_Hinweis()
        Dim f As frmHaupt = Start()
        Dim text = Meldung(DialogResult.OK)
        f.mnuFahrtenbuch.PerformClick()
        Assert.Equal("Bitte wählen Sie ein Fahrzeug aus bevor Sie diese Funktion aufrufen!", text())
        Fahrzeug(f, "Golf")
        Dim folge As String = Oeffne(f) & Oeffne(f)
        f.Close()
        Assert.Equal("Hinweis Fahrtenbuch(1000) Fahrtenbuch(1000) ", folge)
    End Sub

    ' Printing asks the print dialog: Cancel prints nothing, OK prints one page holding all three trips.
    <Fact> Sub Drucken()
        Dim seiten(1) As Integer, reihen As Integer
        Dim f As frmHaupt = Start("Golf")
        Fahrtenbuch(f, Sub(fb)
                           fb.txtReiseZweck.Text = "Messe"
                           Fahrt(fb, "Berlin", "1050")
                           Fahrt(fb, "Hamburg", "1100")
                           Fahrt(fb, "Köln", "1120")
                           seiten(0) = Drucke(fb.prtDocHaupt, fb.cmdDrucken, False).Length
                           Dim druck As PreviewPageInfo() = Drucke(fb.prtDocHaupt, fb.cmdDrucken)
                           seiten(1) = druck.Length
                           reihen = Zeilen(druck(0).Image)
                       End Sub)
        f.Close()
        Assert.Equal({0, 1}, seiten)
        Assert.Equal(3, reihen)
    End Sub

    ' Each refused trip gives its message and adds nothing: incomplete input, km order, time order on one day;
    ' an end date picked before the start date is pulled up to it, and on a later day an earlier end time is accepted.
    <Fact> Sub Pruefungen_beim_Hinzufuegen()
        Dim texte As New List(Of String)
        Dim zeilen As New List(Of Integer)
        Dim f As frmHaupt = Start("Golf")
        Fahrtenbuch(f, Sub(fb)
                           Dim pruefe = Sub()
                                            Dim text = Meldung(DialogResult.OK)
                                            fb.cmdHinzufuegen.PerformClick()
                                            texte.Add(text())
                                            zeilen.Add(TabelleFahrtenbuch.Rows.Count)
                                        End Sub
                           fb.txtKmEnde.Text = "1050"
                           pruefe()
                           fb.txtReiseZiel.Text = "Berlin"
                           fb.txtKmStart.Text = ""
                           pruefe()
                           fb.txtKmStart.Text = "1050"
                           pruefe()
                           fb.txtKmStart.Text = "1000"
                           fb.txtStartZeit.Text = "10:30"
                           fb.txtEndeZeit.Text = "09:45"
                           pruefe()
                           fb.txtEndeZeit.Text = "10:15"
                           pruefe()
                           fb.dtpStart.Value = Erster.AddDays(1)
                           fb.dtpEnde.Value = Erster
                           texte.Add(fb.dtpEnde.Value.Day)
                           fb.dtpEnde.Value = Erster.AddDays(2)
                           fb.cmdHinzufuegen.PerformClick()
                           zeilen.Add(TabelleFahrtenbuch.Rows.Count)
                       End Sub)
        f.Close()
        Dim unvollstaendig As String = "Eingabe ist unvollständig!"
        Assert.Equal({unvollstaendig, unvollstaendig, "Kilometereingabe ist falsch! Der km-Stand bei Fahrtbeginn muss kleiner sein als bei Fahrtende.",
                      "Zeitangabe ist falsch! Die Startzeit muss kleiner sein als die Endzeit.", "Zeitangabe ist falsch! Die Startzeit muss kleiner sein als die Endzeit.", "2"}, texte)
        Assert.Equal({0, 0, 0, 0, 0, 1}, zeilen)
    End Sub

End Class
