Imports System.IO
Imports System.Drawing.Printing

Public Class FahrtenbuchTests

    ' The first day of the shown month; the log's date pickers allow only this month.
    ReadOnly Erster As New Date(Today.Year, Today.Month, 1)

    Private Sub Fahrzeug(ByVal f As frmHaupt)
        Bei("frmOptionen", Sub(o)
                               Dim opt As frmOptionen = o
                               opt.txtFzgName.Text = "Golf"
                               opt.txtKmStand.Text = "1000"
                               opt.cmbBaujahr.Text = "2005"
                               opt.cmdFzgHinzufuegen.PerformClick()
                               opt.cmdOK.PerformClick()
                           End Sub)
        f.mnuOptionen.PerformClick()
    End Sub

    ' Opens the log through the main window's menu on a fresh folder with the vehicle "Golf" (1000 km).
    Private Function Fahrtenbuch(ByVal aktion As Action(Of frmFahrtenbuch)) As frmHaupt
        NeuerOrdner()
        Dim f As New frmHaupt
        f.Show()
        Fahrzeug(f)
        Optionen.HinwFahrtBuchAnz = False
        Bei("frmFahrtenbuch", Sub(o)
                                  aktion(o)
                                  o.Close()
                              End Sub)
        f.mnuFahrtenbuch.PerformClick()
        Return f
    End Function

    Private Sub Fahrt(ByVal fb As frmFahrtenbuch, ByVal kmEnde As String, ByVal ziel As String)
        fb.txtKmEnde.Text = kmEnde
        fb.txtReiseZiel.Text = ziel
        fb.cmdHinzufuegen.PerformClick()
    End Sub

    ' Opens the log from the menu; a timer answers a shown notice (unticking "show") and closes the log once loaded.
    ' Gives what showed, in order.
    Private Function Oeffne(ByVal f As frmHaupt) As String
        Dim folge As String = ""
        Dim tm As New Timer() With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each x As Form In Application.OpenForms
                                    Dim h = TryCast(x, frmFahrtenbuchHinweis), fb = TryCast(x, frmFahrtenbuch)
                                    If h IsNot Nothing AndAlso h.Visible Then
                                        folge &= "Hinweis "
                                        h.chkHinwAnz.Checked = False
                                        h.cmdOK.PerformClick()
                                        Exit Sub
                                    ElseIf fb IsNot Nothing AndAlso fb.Visible AndAlso fb.txtKmStart.Text <> "" Then
                                        folge &= "Fahrtenbuch(" & fb.txtKmStart.Text & ") "
                                        tm.Stop()
                                        fb.Close()
                                        Exit Sub
                                    End If
                                Next
                            End Sub
        tm.Start()
        f.mnuFahrtenbuch.PerformClick()
        Return folge
    End Function

    ' Rows of the table on a printed page: lines black across the whole width, less title and header lines.
    Private Function Zeilen(ByVal seite As Drawing.Bitmap) As Integer
        Dim n As Integer, vorher As Boolean
        For y As Integer = 0 To seite.Height - 1
            Dim linie As Boolean = True
            For x As Integer = 110 To seite.Width - 110 Step 5
                If seite.GetPixel(x, y).R > 100 Then linie = False : Exit For
            Next
            If linie And Not vorher Then n += 1
            vorher = linie
        Next
        Return n - 4
    End Function

    ' Menu "Fahrtenbuch": a message without a vehicle; with one, the notice comes first while its option is on, not when off.
    <Fact> Sub Oeffnen_mit_Hinweis()
        NeuerOrdner()
        Dim f As New frmHaupt
        f.Show()
        Dim text = Meldung(DialogResult.OK)
        f.mnuFahrtenbuch.PerformClick()
        Assert.Equal("Bitte wählen Sie ein Fahrzeug aus bevor Sie diese Funktion aufrufen!", text())
        Fahrzeug(f)
        Dim folge As String = Oeffne(f) & Oeffne(f)
        f.Close()
        Assert.Equal("Hinweis Fahrtenbuch(1000) Fahrtenbuch(1000) ", folge)
    End Sub

    ' Adds trips, one after the clicked first row, removes one after Yes; closing writes the month's log file.
    <Fact> Sub Fahrten_hinzufuegen_entfernen_speichern()
        Dim f As frmHaupt = Fahrtenbuch(Sub(fb)
                                            fb.dtpStart.Value = Erster
                                            fb.dtpEnde.Value = Erster.AddDays(1)
                                            fb.txtStartZeit.Text = "08:00"
                                            fb.txtEndeZeit.Text = "17:30"
                                            fb.txtReiseZweck.Text = "Messe"
                                            fb.txtBesPers.Text = "Meier"
                                            Fahrt(fb, "1050", "Berlin")
                                            Fahrt(fb, "1100", "Hamburg")
                                            Klicke(fb.grdFahrtenbuch, 0)
                                            Fahrt(fb, "1120", "Köln")
                                            Klicke(fb.grdFahrtenbuch, 2)
                                            Meldung(DialogResult.Yes)
                                            fb.cmdEntfernen.PerformClick()
                                        End Sub)
        f.Close()
        Dim datei As String = File.ReadAllText(Path.Combine("Source", "DriverLog", "1_Fahrtenbuch_" & Today.Year & "_" & Today.Month & ".km")).Replace(vbCr, "")
        Dim d As String = "1." & Today.Month & " - 08:00" & vbLf & "2." & Today.Month & " - 17:30" & vbLf
        Assert.Equal(d & "1000" & vbLf & "1050" & vbLf & "50" & vbLf & "Berlin" & vbLf & "Messe" & vbLf & "Meier" & vbLf &
                     d & "1100" & vbLf & "1120" & vbLf & "20" & vbLf & "Köln" & vbLf & "Messe" & vbLf & "Meier" & vbLf & "#" & vbLf, datei)
    End Sub

    ' Printing asks the print dialog: Cancel prints nothing, OK prints one page holding all three trips.
    <Fact> Sub Drucken()
        Dim seiten(1) As Integer, reihen As Integer
        Dim f As frmHaupt = Fahrtenbuch(Sub(fb)
                                            fb.txtReiseZweck.Text = "Messe"
                                            Fahrt(fb, "1050", "Berlin")
                                            Fahrt(fb, "1100", "Hamburg")
                                            Fahrt(fb, "1120", "Köln")
                                            Dim druck As New PreviewPrintController
                                            fb.prtDocHaupt.PrintController = druck
                                            Bei("DialogForm", Sub(d) d.DialogResult = DialogResult.Cancel)
                                            fb.cmdDrucken.PerformClick()
                                            seiten(0) = druck.GetPreviewPageInfo().Length
                                            Bei("DialogForm", Sub(d) d.DialogResult = DialogResult.OK)
                                            fb.cmdDrucken.PerformClick()
                                            seiten(1) = druck.GetPreviewPageInfo().Length
                                            reihen = Zeilen(druck.GetPreviewPageInfo()(0).Image)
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
        Dim f As frmHaupt = Fahrtenbuch(Sub(fb)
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
