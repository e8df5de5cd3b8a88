' Test helpers shared by both parts' tests: a fresh data folder, answers to modal windows and the steps many tests take.
Friend Module TestUtil

    ' A new empty folder below the temp folder; with Source\Costs and Source\DriverLog made in it
    ' for part 1.0, which reads and writes below the current directory; part 1.1's HomePfad points into it.
    Function NeuerOrdner() As String
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), "co" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "Source", "Costs"))
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "Source", "DriverLog"))
        Environment.CurrentDirectory = d
#If TEIL11 Then
        HomePfad = IO.Path.Combine(d, "CarOrganizer") & IO.Path.DirectorySeparatorChar
#End If
        Return d
    End Function

    ' Runs action on the next shown form whose type name is name (a modal dialog or message box),
    ' from a timer that the dialog's own message loop drives.
    Sub Bei(ByVal name As String, ByVal action As Action(Of Form))
        Dim tm As New Timer()
        tm.Interval = 50
        AddHandler tm.Tick, Sub()
                                Dim gefunden As Form = Nothing
                                For Each f As Form In Application.OpenForms
                                    If f.GetType().Name = name AndAlso f.Visible Then gefunden = f
                                Next
                                If gefunden IsNot Nothing Then
                                    tm.Stop()
                                    action(gefunden)
                                End If
                            End Sub
        tm.Start()
    End Sub

    ' Answers the next message box with the given result and hands back its text.
    Function Meldung(ByVal antwort As DialogResult) As Func(Of String)
        Dim text As String = Nothing
        Bei("MessageBoxForm", Sub(f)
                                  text = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                  f.DialogResult = antwort
                              End Sub)
        Return Function() text
    End Function

    ' Runs action on the dialog of type T that oeffnen opens, then closes it; a failed check is passed on.
    Sub Im(Of T As Form)(ByVal oeffnen As Action, ByVal action As Action(Of T))
        Dim fehler As Exception = Nothing
        Bei(GetType(T).Name, Sub(d)
                                 Try
                                     action(CType(d, T))
                                 Catch ex As Exception
                                     fehler = ex
                                 End Try
                                 d.Close()
                             End Sub)
        oeffnen()
        If fehler IsNot Nothing Then Throw New Exception("in " & GetType(T).Name, fehler)
    End Sub

    ' Clicks the first cell of a grid's row, as the user's left mouse button does.
    Sub Klicke(ByVal grid As DataGrid, ByVal zeile As Integer)
        Dim r As Drawing.Rectangle = grid.GetCellBounds(zeile, 0)
        Dim m As New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y + 2, 0)
        Taste(grid, "OnMouseDown", m)
        Taste(grid, "OnMouseUp", m)
    End Sub

    ' Right-clicks a grid row, which in 1.0 adds it to the selection.
    Sub Rechtsklick(ByVal g As DataGrid, ByVal zeile As Integer)
        Dim r As Drawing.Rectangle = g.GetCellBounds(zeile, 0)
        Taste(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, r.X + 2, r.Y + 2, 0))
    End Sub

    ' Raises a key or mouse event on a control the way typing or the mouse does, so the form's own handler runs.
    Sub Taste(ByVal t As Control, ByVal n As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t, New Object() {e})
    End Sub

    ' A main window on a fresh folder (module state as in a new process), with the named vehicles added in the options.
    Function Start(ByVal ParamArray namen() As String) As frmHaupt
        NeuerOrdner()
        Bemerkungen = New Bemerk
        Dim f As New frmHaupt
        f.Show()
        If namen.Length > 0 Then Fahrzeug(f, namen)
        Return f
    End Function

    ' Adds vehicles of the given names (1000 km, built 2005) in the options opened by the menu.
    Sub Fahrzeug(ByVal f As frmHaupt, ByVal ParamArray namen() As String)
        InOptionen(f, Sub(o)
                          For Each n As String In namen
                              o.txtFzgName.Text = n
                              o.txtKmStand.Text = "1000"
                              o.cmbBaujahr.Text = "2005"
                              o.cmdFzgHinzufuegen.PerformClick()
                          Next
                      End Sub)
    End Sub

    ' Opens the options through the menu, lets a act on them and presses OK (Cancel when ok is False).
    Sub InOptionen(ByVal f As frmHaupt, ByVal a As Action(Of frmOptionen), Optional ByVal ok As Boolean = True)
        Bei("frmOptionen", Sub(o)
                               Dim opt As frmOptionen = o
                               a(opt)
                               If ok Then opt.cmdOK.PerformClick() Else opt.cmdAbbrechen.PerformClick()
                           End Sub)
        f.mnuOptionen.PerformClick()
    End Sub

    ' Adds USD at 0,5 EUR and makes it the default currency.
    Sub Dollar(ByVal o As frmOptionen)
        o.tabOptionen.SelectedTab = o.tabWaehrung
        o.txtWaehrName.Text = "USD"
        o.txtWaehrFaktor.Text = "0,5"
        o.cmdWaehrHinzfuegen.PerformClick()
        o.cmbStdWaehr.SelectedItem = "USD"
    End Sub

    ' Makes EUR the default currency again and removes USD, so that entries in USD have an unknown currency.
    Sub OhneDollar(ByVal o As frmOptionen)
        o.tabOptionen.SelectedTab = o.tabWaehrung
        o.cmbStdWaehr.SelectedItem = "EUR"
        o.lstWaehrungen.SelectedIndex = 1
        o.cmdWaehrEntfernen.PerformClick()
    End Sub

    ' Adds a cost of category art through the main window: for fuel (0) text is the km reading, with liter litres; else it is the remark.
    Sub Eintrag(ByVal f As frmHaupt, ByVal art As Integer, ByVal text As String, ByVal betrag As String, Optional ByVal liter As String = "")
        f.cmbKostenarten.SelectedIndex = art
        If art = 0 Then f.txtKmStand.Text = text : f.txtKraftstMenge.Text = liter Else f.txtBemerkungen.Text = text
        f.txtBetrag.Text = betrag
        f.cmdHinzufuegen.PerformClick()
    End Sub

    ' The texts of a column of the main window's cost list, as shown.
    Function Zellen(ByVal spalte As Integer) As String()
        Dim l As New Collections.Generic.List(Of String)
        For Each r As Data.DataRowView In ViewTabelleKostenAnzeige
            l.Add(CStr(r(spalte)))
        Next
        Return l.ToArray()
    End Function

    ' The part's data folder ordner: below HomePfad in 1.1, below Source in the current directory in 1.0.
    Function Daten(ByVal ordner As String) As String
#If TEIL11 Then
        Return IO.Path.Combine(HomePfad, ordner)
#Else
        Return IO.Path.Combine("Source", ordner)
#End If
    End Function

    ' The path of today's month file of the data folder ordner, whose name starts with datei.
    Function Monat(ByVal ordner As String, ByVal datei As String) As String
        Return IO.Path.Combine(Daten(ordner), datei & Today.Year & "_" & Today.Month & ".km")
    End Function

    ' The sorted file names in the data folder ordner.
    Function Dateien(ByVal ordner As String) As String()
        Dim d As String() = IO.Directory.GetFiles(Daten(ordner))
        For i As Integer = 0 To d.Length - 1
            d(i) = IO.Path.GetFileName(d(i))
        Next
        Array.Sort(d)
        Return d
    End Function

    ' A file's text, with the path given in parts and line ends as vbLf.
    Function Text(ByVal ParamArray teile() As String) As String
        Return IO.File.ReadAllText(IO.Path.Combine(teile)).Replace(vbCr, "")
    End Function

    ' Opens the driver's log through the main window's menu with its notice off, runs aktion on it and closes it.
    Sub Fahrtenbuch(ByVal f As frmHaupt, ByVal aktion As Action(Of frmFahrtenbuch))
        Optionen.HinwFahrtBuchAnz = False
        Im(Of frmFahrtenbuch)(AddressOf f.mnuFahrtenbuch.PerformClick, aktion)
    End Sub

    ' Enters a trip to ziel ending at kmEnde; without kmEnde on the 10th of the month, 10:00 to 11:00, 10 km on from the last reading.
    Sub Fahrt(ByVal a As frmFahrtenbuch, ByVal ziel As String, Optional ByVal kmEnde As String = Nothing)
        If kmEnde Is Nothing Then
            a.dtpStart.Value = New Date(Datum.Year, Datum.Month, 10)
            a.dtpEnde.Value = a.dtpStart.Value
            a.txtStartZeit.Text = "10:00"
            a.txtEndeZeit.Text = "11:00"
            kmEnde = CStr(CInt(a.txtKmStart.Text) + 10)
        End If
        a.txtKmEnde.Text = kmEnde
        a.txtReiseZiel.Text = ziel
        a.cmdHinzufuegen.PerformClick()
    End Sub

    ' Opens the log from the menu; a timer answers a shown notice (unticking "show") and closes the log once loaded.
    ' Gives what showed, in order.
    Function Oeffne(ByVal f As frmHaupt) As String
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

    ' Prints through the form's print button into page images, answering the print dialog with OK (Cancel when ok is False).
    Function Drucke(ByVal doc As Drawing.Printing.PrintDocument, ByVal knopf As Button, Optional ByVal ok As Boolean = True) As Drawing.Printing.PreviewPageInfo()
        Dim v As New Drawing.Printing.PreviewPrintController
        doc.PrintController = v
        Bei("DialogForm", Sub(d)
                              If ok Then d.AcceptButton.PerformClick() Else d.CancelButton.PerformClick()
                          End Sub)
        knopf.PerformClick()
        Return v.GetPreviewPageInfo()
    End Function

    ' Rows of the table on a printed page: lines black across the whole width, less title and header lines.
    Function Zeilen(ByVal seite As Drawing.Bitmap) As Integer
        Return Linien(seite, 0, seite.Height - 1) - 4
    End Function

    ' The lines black across the whole width of a printed page between the pixel rows y0 and y1.
    Function Linien(ByVal seite As Drawing.Bitmap, ByVal y0 As Integer, ByVal y1 As Integer) As Integer
        Dim vorher As Boolean
        For y As Integer = y0 To y1
            Dim linie As Boolean = True
            For x As Integer = 110 To seite.Width - 110 Step 5
                If seite.GetPixel(x, y).R > 100 Then linie = False : Exit For
            Next
            If linie And Not vorher Then Linien += 1
            vorher = linie
        Next
    End Function

    ' The number of dark pixels in a rectangle of an image.
    Function Dunkel(ByVal b As Drawing.Bitmap, ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer) As Integer
        For x As Integer = x0 To x1
            For y As Integer = y0 To y1
                If b.GetPixel(x, y).GetBrightness() < 0.3 Then Dunkel += 1
            Next
        Next
    End Function

    ' What the screen shows of the evaluation's chart box, with the window moved fully onto the screen and redrawn.
    Function Grafik(ByVal a As frmAuswertung) As Drawing.Bitmap
        a.Location = Drawing.Point.Empty
        Application.DoEvents()
        a.Refresh()
        Dim r As Drawing.Rectangle = a.picGrafik.RectangleToScreen(a.picGrafik.ClientRectangle)
        Grafik = New Drawing.Bitmap(r.Width, r.Height)
        Drawing.Graphics.FromImage(Grafik).CopyFromScreen(r.Location, Drawing.Point.Empty, r.Size)
    End Function

    ' The screen colour at point (x, y) of the chart's 135 x 100 units.
    Function Punkt(ByVal a As frmAuswertung, ByVal x As Single, ByVal y As Single) As Integer
        Return Grafik(a).GetPixel(CInt(a.picGrafik.Width * x / 135), CInt(a.picGrafik.Height * y / 100)).ToArgb()
    End Function

    ' Checks a pie of equal fuel and service parts centred at (x, y) with radius r: fuel (gray) fills 0-180° clockwise from 3 o'clock, service (green) 180-360°.
    Sub Halbe(ByVal b As Drawing.Bitmap, ByVal x As Double, ByVal y As Double, ByVal r As Double)
        Assert.Equal(Drawing.Color.Gray.ToArgb(), b.GetPixel(CInt(x + r * 0.35), CInt(y + r * 0.35)).ToArgb())
        Assert.Equal(Drawing.Color.Green.ToArgb(), b.GetPixel(CInt(x - r * 0.47), CInt(y - r * 0.17)).ToArgb())
    End Sub

    ' The labels an evaluation view shows: total, cost per litre or month, average, max, min consumption.
    Function Werte(ByVal a As frmAuswertung) As String
        Return String.Join(" ", a.lblGesamtKostWert.Text, a.lblKostDurchSchnWert.Text, a.lblDurchSchnVerbrWert.Text, a.lblMaxVerbrWert.Text, a.lblMinVerbrWert.Text)
    End Function

    ' Costs, cost per litre, average, max and min of a result as the labels show them.
    Function Ergebnis(ByVal k As Single, ByVal p As Single, ByVal d As Single, ByVal max As Single, ByVal min As Single) As String
        Return String.Join(" ", Format(k, "0.00"), Format(p, "0.00"), Format(d, "0.00"), Format(max, "0.00"), Format(min, "0.00"))
    End Function

End Module
