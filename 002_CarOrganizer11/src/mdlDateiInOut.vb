' Keeps the program's shared state in module-level variables and moves it between memory and plain
' files under the user's documents folder, in the subfolders Costs, DriverLog and Preferences.
' Each Write_ routine overwrites one file from the globals, and the matching Read_ routine
' rebuilds the same globals from it, so a writer and its reader must keep the same line order and
' the same "$" and "#" markers in step. Per-vehicle, per-period files are named from
' Optionen.DefFzgID and the global Datum, so both must be set before those routines run.
' Create_Ordner has to run before any writer, while Del_LeereDateien and Del_AlteDaten remove
' files that were left empty or that belong to removed vehicles.
Option Explicit On
Imports System.Drawing.ColorTranslator

Module mdlDateiInOut

    Public MsgTitle As String = "CarOrganizer 1.1"
#Region "Konstanten und variablen definieren"
    ''' <summary>
    ''' HomePfad ends with the separator, and the paths below add a "\" before the subfolder; Windows
    ''' accepts the doubled separator. The folder is created and addressed as "DriverLog".
    ''' </summary>
    Public HomePfad As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & _
                          IO.Path.DirectorySeparatorChar & "CarOrganizer" & IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' Read_Optionen fills this from the file or from defaults; a DefFzgID of -1 means no vehicle
    ''' is selected, and the cost readers and Write_Kosten then skip their files.
    ''' </summary>
    Public Optionen As StdEinst
    ''' <summary>
    ''' Read_Waehrungen always puts a built-in EUR entry with factor 1 at index 0; Write_Waehrungen
    ''' stores only indices 1 and up.
    ''' </summary>
    Public Waehrung() As Waehr
    ''' <summary>
    ''' Nothing when no vehicle list file exists; Write_FzgListe then writes only the end marker.
    ''' </summary>
    Public Fahrzeuge() As Fzg
    ''' <summary>
    ''' Read_Kosten replaces this with a new table of six text columns (kind, date, two remark
    ''' fields, amount, currency), which Write_Kosten writes back by column index 0 to 5.
    ''' </summary>
    Public TabelleKosten As New DataTable("Kosten")
    Public TabelleKostenAnzeige As New DataTable("KostenAnzeige")
    Public ViewTabelleKostenAnzeige As New DataView(TabelleKostenAnzeige)
    ''' <summary>
    ''' Read_Fahrtenbuch replaces this with a new eight-column table, and Write_Fahrtenbuch writes
    ''' columns 0 to 7 in that order.
    ''' </summary>
    Public TabelleFahrtenbuch As New DataTable("Fahrtenbuch")
    Public ViewTabelleFahrtenbuch As New DataView(TabelleFahrtenbuch)
    Public TabelleFahrtenbuchAnzeige As New DataTable("FahrtenbuchAnzeige")
    Public ViewTabelleFahrtenbuchAnzeige As New DataView(TabelleFahrtenbuchAnzeige)
    ''' <summary>
    ''' IDs of the vehicles whose files Del_AlteDaten removes; while this is Nothing, Del_AlteDaten
    ''' does nothing.
    ''' </summary>
    Public LoeschenFzgID() As Integer
    Public Bemerkungen As Bemerk
    Public BemerkungenLoeschen As Boolean = False
    ''' <summary>
    ''' Read_HinwZeitGest sizes this to two flags, and Write_HinwZeitGest stores exactly indices 0
    ''' and 1.
    ''' </summary>
    Public HinwZeitGest() As Boolean
    ''' <summary>
    ''' Twelve entries, index 0 for January through 11 for December, each holding the sums per cost
    ''' category.
    ''' </summary>
    Public JahresUebersicht(11) As Uebers
    Public MonatsUebersicht As Uebers
    Public MonatVerbr() As Vebrauch
    ''' <summary>
    ''' One entry per month (0 to 11); each holds parallel arrays that stay Nothing for months
    ''' without data.
    ''' </summary>
    Public JahrVerbr(11) As JahresVebrauch
    Public Kostenarten_De() As String
    Public Kostenarten_Eng() As String
    Public SelFahrtenbuchZeile As Integer
    ''' <summary>
    ''' Only its year and month are used, to name the monthly cost and driver-log files and the
    ''' yearly summary files.
    ''' </summary>
    Public Datum As Date
    Public FormHaupt As frmHaupt
    Public FormOptionen As frmOptionen
    Public GrafikOptionen As GrafikEinst
#End Region

#Region "Var fuer Doppelte Speicherung von Optionen"
    Public TempOptionen As StdEinst
    Public TempWaehrungen() As Waehr
    Public TempFahrzeuge() As Fzg
    Public TempLoeschenFzgID() As Integer
    Public TempBemerkungenLoeschen As Boolean = False
#End Region

#Region "externe Datentypen"
    ''' <summary>
    ''' Four cost sums for one period; Write_JahresUebersGesamt stores them in this field order,
    ''' four lines per month.
    ''' </summary>
    Public Structure Uebers
        Dim SummeTanken As Single
        Dim SummeService As Single
        Dim SummeFixKosten As Single
        Dim SummeSonstiges As Single
    End Structure

    ''' <summary>
    ''' Faktor and Datum are stored as text and parsed back with CSng and CDate, so their text form
    ''' follows the current culture.
    ''' </summary>
    Public Structure Waehr
        Dim Name As String
        Dim Faktor As Single
        Dim Datum As Date
    End Structure

    ''' <summary>
    ''' ID is the number that prefixes the vehicle's cost and driver-log file names, and it is what
    ''' Del_AlteDaten matches against LoeschenFzgID.
    ''' </summary>
    Public Structure Fzg
        Dim Name As String
        Dim KmStand As Integer
        Dim Kraftstoff As String
        Dim Baujahr As Integer
        Dim ID As Integer
    End Structure
    ''' <summary>
    ''' VerbrauchKmStand is neither written by Write_Optionen nor read by Read_Optionen, so this
    ''' module does not keep it across runs.
    ''' </summary>
    Public Structure StdEinst
        Dim StdWaehrung As Waehr
        Dim DefFzgID As Integer
        Dim Sprache As String
        Dim BemSpeichern As Boolean
        Dim HinwAnz As Boolean
        Dim HinwFahrtBuchAnz As Boolean
        Dim VerbrauchKmStand As Boolean
        Dim Vollversion As Boolean
    End Structure

    Public Structure Vebrauch
        Dim Datum As Date
        Dim KmStand As Integer
        Dim Liter As Single
        Dim Kosten As Single
    End Structure

    ''' <summary>
    ''' Holds one month's fuel entries as four parallel arrays; index i in each array belongs to the
    ''' same entry, and Read_JahresVerbrauch grows all four together so their upper bounds match.
    ''' </summary>
    Public Structure JahresVebrauch
        Dim Datum() As Date
        Dim KmStand() As Integer
        Dim Liter() As Single
        Dim Kosten() As Single
    End Structure

    ''' <summary>
    ''' Remark lists for three cost categories; Write_Bemerkungen stores them as three sections,
    ''' each closed by a "#" line.
    ''' </summary>
    Public Structure Bemerk
        Dim Service() As String
        Dim FixeKosten() As String
        Dim Sonstiges() As String
    End Structure

    ''' <summary>
    ''' Chart colors and switches; the colors are stored as HTML color text through ToHtml and read
    ''' back with FromHtml.
    ''' </summary>
    Public Structure GrafikEinst
        Dim Farbe_Hintergrund_Kraftst As Color
        Dim Farbe_Saeule_KraftstVerbr As Color
        Dim Farbe_Linie_Mittelwert As Color
        Dim Farbe_Linie_KraftstKosten As Color
        Dim Check_WerteAnzeigen_Kraftst As Boolean
        Dim Farbe_Hintergrund_Gesamt As Color
        Dim Farbe_Saeule_Tanken As Color
        Dim Farbe_Saeule_Service As Color
        Dim Farbe_Saeule_FixeKosten As Color
        Dim Farbe_Saeule_Sonstiges As Color
        Dim Check_WerteAnzeigen_Gesamt As Boolean
        Dim Saeulendiagramm As Boolean
    End Structure
#End Region

#Region "Neue Datei speichern/anlegen"

    ''' <summary>
    ''' When the base folder is missing, it and all three subfolders are created at once; otherwise
    ''' each subfolder is checked on its own, so a removed subfolder is restored and the others are
    ''' left untouched.
    ''' </summary>
    Public Sub Create_Ordner()
        'Existiert keines der fuer das Programm benoetigten Ordner, soll es hiermit erstellt werden

        If Not IO.Directory.Exists(HomePfad) Then
            'Pruefen ob der Programmordner schon existiert
            IO.Directory.CreateDirectory(HomePfad)
            IO.Directory.CreateDirectory(HomePfad & "Costs")
            IO.Directory.CreateDirectory(HomePfad & "DriverLog")
            IO.Directory.CreateDirectory(HomePfad & "Preferences")

        Else
            If Not IO.Directory.Exists(HomePfad & "Costs") Then _
            IO.Directory.CreateDirectory(HomePfad & "Costs")

            If Not IO.Directory.Exists(HomePfad & "DriverLog") Then _
            IO.Directory.CreateDirectory(HomePfad & "DriverLog")

            If Not IO.Directory.Exists(HomePfad & "Preferences") Then _
            IO.Directory.CreateDirectory(HomePfad & "Preferences")
        End If

    End Sub
    ''' <summary>
    ''' Writes nine lines, one value each, in the exact order Read_Optionen reads them back;
    ''' FileMode.Create truncates any older file first.
    ''' </summary>
    Public Sub Write_Optionen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Optionen.km"
        Dim D_Stream As IO.StreamWriter

        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)

        D_Stream = New IO.StreamWriter(Datei)

        D_Stream.WriteLine(Optionen.StdWaehrung.Name)
        ' The factor and the date go out through CStr and come back through CSng and CDate, so
        ' both conversions use the current culture's formats.
        D_Stream.WriteLine(CStr(Optionen.StdWaehrung.Faktor))
        D_Stream.WriteLine(CStr(Optionen.StdWaehrung.Datum))
        D_Stream.WriteLine(CStr(Optionen.DefFzgID))
        D_Stream.WriteLine(Optionen.Sprache)
        D_Stream.WriteLine(CStr(Optionen.BemSpeichern))
        D_Stream.WriteLine(CStr(Optionen.HinwAnz))
        D_Stream.WriteLine(CStr(Optionen.HinwFahrtBuchAnz))
        D_Stream.WriteLine(CStr(Optionen.Vollversion))
        D_Stream.Close()

    End Sub

    ''' <summary>
    ''' Writes twelve lines, colors as HTML text and flags as Boolean text, in the order
    ''' Read_GrafikOptionen expects.
    ''' </summary>
    Public Sub Write_GrafikOptionen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\GrafikOptionen.km"
        Dim D_Stream As IO.StreamWriter

        Datei = New IO.FileStream(Filepfad, IO.FileMode.Create, IO.FileAccess.Write)
        D_Stream = New IO.StreamWriter(Datei)

        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Hintergrund_Kraftst))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Saeule_KraftstVerbr))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Linie_Mittelwert))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Linie_KraftstKosten))
        D_Stream.WriteLine(CStr(GrafikOptionen.Check_WerteAnzeigen_Kraftst))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Hintergrund_Gesamt))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Saeule_Tanken))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Saeule_Service))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Saeule_FixeKosten))
        D_Stream.WriteLine(ToHtml(GrafikOptionen.Farbe_Saeule_Sonstiges))
        D_Stream.WriteLine(CStr(GrafikOptionen.Check_WerteAnzeigen_Gesamt))
        D_Stream.WriteLine(CStr(GrafikOptionen.Saeulendiagramm))
        D_Stream.Close()
    End Sub

    ''' <summary>
    ''' Writes each currency as three length-prefixed strings through BinaryWriter, which
    ''' Read_Waehrungen reads back with ReadString.
    ''' </summary>
    Public Sub Write_Waehrungen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Waehrungen.km"
        Dim D_Stream As IO.BinaryWriter
        Dim Zaehler As Integer

        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)

        D_Stream = New IO.BinaryWriter(Datei)

        ' Index 0 holds the built-in EUR entry that Read_Waehrungen recreates by itself, so the
        ' loop starts at 1, and a list holding only that entry leaves the file empty.
        If UBound(Waehrung) > 0 Then
            For Zaehler = 1 To UBound(Waehrung)
                D_Stream.Write(Waehrung(Zaehler).Name)
                D_Stream.Write(CStr(Waehrung(Zaehler).Faktor))
                ' Only the date part is kept, so any time of day on the currency date is dropped.
                D_Stream.Write(CStr(Waehrung(Zaehler).Datum.Date))
            Next
        End If
        D_Stream.Close()
    End Sub

    ''' <summary>
    ''' Writes five lines per vehicle (name, fuel, km, year, ID), matching the read order in
    ''' Read_FzgListe.
    ''' </summary>
    Public Sub Write_FzgListe()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Fahrzeuge.km"
        Dim D_Stream As IO.StreamWriter

        Dim Zaehler As Integer

        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)

        D_Stream = New IO.StreamWriter(Datei)

        If Not IsNothing(Fahrzeuge) Then
            For Zaehler = 0 To UBound(Fahrzeuge)
                D_Stream.WriteLine(Fahrzeuge(Zaehler).Name)
                D_Stream.WriteLine(Fahrzeuge(Zaehler).Kraftstoff)
                D_Stream.WriteLine(CStr(Fahrzeuge(Zaehler).KmStand))
                D_Stream.WriteLine(CStr(Fahrzeuge(Zaehler).Baujahr))
                D_Stream.WriteLine(CStr(Fahrzeuge(Zaehler).ID))
            Next
        End If
        ' The "#" line ends the list and is always written, so a file with no vehicles still holds
        ' this one line; Read_FzgListe stops on it, which means a vehicle named "#" would also end
        ' the list.
        D_Stream.WriteLine("#")
        D_Stream.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written while no vehicle is selected (DefFzgID -1).
    ''' </summary>
    Public Sub Write_Kosten()
        Dim Datei As IO.FileStream
        Dim Filepfad As String
        Dim D_Stream As IO.StreamWriter
        Dim Zaehler As Integer

        If Optionen.DefFzgID > -1 Then
            ' For example, vehicle ID 3 in month 3 gives Costs\3_Kosten_<year>_3.km; the month has
            ' no leading zero.
            Filepfad = HomePfad & "\Costs\" & Optionen.DefFzgID & _
                       "_Kosten_" & Datum.Year & "_" & Datum.Month & ".km"
            Datei = New IO.FileStream _
            (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)

            D_Stream = New IO.StreamWriter(Datei)
            For Zaehler = 0 To TabelleKosten.Rows.Count - 1
                ' Each row becomes eight lines: "$", kind, date, first remark, "#", second remark,
                ' amount, currency; Read_Kosten joins any lines between the first remark and the
                ' "#" into column 2.
                D_Stream.WriteLine("$")
                D_Stream.WriteLine(CStr(TabelleKosten.Rows(Zaehler).Item(0)).TrimEnd())
                D_Stream.WriteLine(CStr(TabelleKosten.Rows(Zaehler).Item(1)).TrimEnd())
                D_Stream.WriteLine(CStr(TabelleKosten.Rows(Zaehler).Item(2)).TrimEnd())

                D_Stream.WriteLine("#")

                If TabelleKosten.Rows(Zaehler).Item(3) <> "#" Then
                    D_Stream.WriteLine(CStr(TabelleKosten.Rows(Zaehler).Item(3)).TrimEnd())
                Else
                    D_Stream.WriteLine("#")
                End If

                D_Stream.WriteLine(CStr(TabelleKosten.Rows(Zaehler).Item(4)).TrimEnd())
                D_Stream.WriteLine(CStr(TabelleKosten.Rows(Zaehler).Item(5)).TrimEnd())
            Next
            D_Stream.Close()
        End If


    End Sub

    ''' <summary>
    ''' Stores the selected vehicle's year summary as 48 lines, four sums per month from January to
    ''' December.
    ''' </summary>
    Public Sub Write_JahresUebersGesamt()
        Dim Datei As IO.FileStream
        Dim AktuellerMonat As Integer
        Dim Filepfad As String
        Dim Summe As Single
        Dim D_Stream As IO.StreamWriter

        Filepfad = HomePfad & "\Costs\" & Optionen.DefFzgID & _
                "_JahresUebers_" & Datum.Year & ".km"

        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)
        D_Stream = New IO.StreamWriter(Datei)

        ' The total across all twelve months and all four categories decides whether there is
        ' anything to write.
        For AktuellerMonat = 0 To 11
            Summe = Summe + JahresUebersicht(AktuellerMonat).SummeTanken + _
                    JahresUebersicht(AktuellerMonat).SummeService + _
                    JahresUebersicht(AktuellerMonat).SummeFixKosten + _
                    JahresUebersicht(AktuellerMonat).SummeSonstiges
        Next

        'Ist die Summe aller Monate 0, bleibt die Datei leer
        If Summe = 0.0 Then
            ' The file is still created (FileMode.Create) but stays empty; Read_JahresUebersGesamt
            ' then reads an empty first line and keeps every sum at zero, and Del_LeereDateien can
            ' remove the file.
            D_Stream.Close()
        Else
            For AktuellerMonat = 0 To 11
                D_Stream.WriteLine(CStr(JahresUebersicht(AktuellerMonat).SummeTanken))
                D_Stream.WriteLine(CStr(JahresUebersicht(AktuellerMonat).SummeService))
                D_Stream.WriteLine(CStr(JahresUebersicht(AktuellerMonat).SummeFixKosten))
                D_Stream.WriteLine(CStr(JahresUebersicht(AktuellerMonat).SummeSonstiges))
            Next
            D_Stream.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes each month as its entries (date, km, liters, cost, four lines each) followed by "$",
    ''' so whenever any month has data the file holds twelve "$" markers.
    ''' </summary>
    Public Sub Write_Jahresverbrauch()
        Dim Leer As Boolean = True
        Dim Datei As IO.FileStream
        Dim AktuellerMonat, Indize As Integer
        Dim Filepfad As String
        Dim D_Stream As IO.StreamWriter

        Filepfad = HomePfad & "\Costs\" & Optionen.DefFzgID & _
                "_JahresVerbrauch_" & Datum.Year & ".km"

        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)
        D_Stream = New IO.StreamWriter(Datei)

        For AktuellerMonat = 0 To 11
            ' IsNothing tests the month's Datum array itself, so a month counts as having data
            ' once that array has been allocated.
            If Not IsNothing(JahrVerbr(AktuellerMonat).Datum) Then
                Leer = False
                Exit For
            End If
        Next

        'Gibt es keine Daten, bleibt die Datei leer
        If Leer Then
            D_Stream.Close()
        Else
            For AktuellerMonat = 0 To 11
                If Not IsNothing(JahrVerbr(AktuellerMonat).Datum) Then
                    ' The four arrays are read at the same index, so they must share the upper
                    ' bound of Datum.
                    For Indize = 0 To UBound(JahrVerbr(AktuellerMonat).Datum)
                        D_Stream.WriteLine(CStr(JahrVerbr(AktuellerMonat).Datum(Indize)))
                        D_Stream.WriteLine(CStr(JahrVerbr(AktuellerMonat).KmStand(Indize)))
                        D_Stream.WriteLine(CStr(JahrVerbr(AktuellerMonat).Liter(Indize)))
                        D_Stream.WriteLine(CStr(JahrVerbr(AktuellerMonat).Kosten(Indize)))
                    Next
                End If
                ' The separator is written even for months without entries, which keeps the month
                ' count at twelve for the reader; with data only in February the file holds "$",
                ' then February's lines, then "$", then ten more "$".
                D_Stream.WriteLine("$")
            Next
            D_Stream.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes three sections (service, fixed costs, miscellaneous), each ended by "#" even when its
    ''' list is Nothing; Read_Bemerkungen counts these markers to know which list a line belongs to.
    ''' </summary>
    Public Sub Write_Bemerkungen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Bemerkungen.km"
        Dim D_Stream As IO.StreamWriter
        Dim Zaehler As Integer

        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)

        D_Stream = New IO.StreamWriter(Datei)

        If Not IsNothing(Bemerkungen.Service) Then
            For Zaehler = 0 To UBound(Bemerkungen.Service)
                D_Stream.WriteLine(Bemerkungen.Service(Zaehler))
            Next
        End If
        D_Stream.WriteLine("#")

        If Not IsNothing(Bemerkungen.FixeKosten) Then
            For Zaehler = 0 To UBound(Bemerkungen.FixeKosten)
                D_Stream.WriteLine(Bemerkungen.FixeKosten(Zaehler))
            Next
        End If
        D_Stream.WriteLine("#")

        If Not IsNothing(Bemerkungen.Sonstiges) Then
            For Zaehler = 0 To UBound(Bemerkungen.Sonstiges)
                D_Stream.WriteLine(Bemerkungen.Sonstiges(Zaehler))
            Next
        End If
        D_Stream.WriteLine("#")
        D_Stream.Close()
    End Sub

    ''' <summary>
    ''' Writes eight lines per row in column order 0 to 7, then a closing "#"; with no rows the file
    ''' holds only "#", which Del_LeereDateien treats as empty.
    ''' </summary>
    Public Sub Write_Fahrtenbuch()
        Dim Datei As IO.FileStream
        Dim Filepfad As String
        Dim D_Stream As IO.StreamWriter
        Dim Zaehler As Integer

        Filepfad = HomePfad & "\DriverLog\" & Optionen.DefFzgID & _
                   "_Fahrtenbuch_" & Datum.Year & "_" & Datum.Month & ".km"

        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.Create, IO.FileAccess.Write)
        D_Stream = New IO.StreamWriter(Datei)

        If TabelleFahrtenbuch.Rows.Count > 0 Then
            For Zaehler = 0 To TabelleFahrtenbuch.Rows.Count - 1
                D_Stream.WriteLine(CStr(TabelleFahrtenbuch.Rows(Zaehler).Item(0)))
                D_Stream.WriteLine(CStr(TabelleFahrtenbuch.Rows(Zaehler).Item(1)))
                D_Stream.WriteLine(CStr(TabelleFahrtenbuch.Rows(Zaehler).Item(2)))
                D_Stream.WriteLine(CStr(TabelleFahrtenbuch.Rows(Zaehler).Item(3)))
                D_Stream.WriteLine(CStr(TabelleFahrtenbuch.Rows(Zaehler).Item(4)))
                D_Stream.WriteLine(TabelleFahrtenbuch.Rows(Zaehler).Item(5))
                D_Stream.WriteLine(TabelleFahrtenbuch.Rows(Zaehler).Item(6))
                D_Stream.WriteLine(TabelleFahrtenbuch.Rows(Zaehler).Item(7))
            Next
        End If
        D_Stream.WriteLine("#")
        D_Stream.Close()
    End Sub

    ''' <summary>
    ''' Writes two Boolean lines; HinwZeitGest must already have indices 0 and 1, as
    ''' Read_HinwZeitGest sets up.
    ''' </summary>
    Public Sub Write_HinwZeitGest()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\HinwZeitGest.km"
        Dim D_Stream As IO.StreamWriter

        Datei = New IO.FileStream(Filepfad, IO.FileMode.Create, IO.FileAccess.Write)
        D_Stream = New IO.StreamWriter(Datei)

        D_Stream.WriteLine(HinwZeitGest(0))
        D_Stream.WriteLine(HinwZeitGest(1))
        D_Stream.Close()
    End Sub

#End Region

#Region "Daten aus altem Monat Löschen, wenn Fahrzeug gelöscht wurde"
    ''' <summary>
    ''' Deletes every .km file in the given subfolder whose name begins with an ID listed in
    ''' LoeschenFzgID, walking the folder with Dir.
    ''' </summary>
    Public Sub Del_AlteDaten(ByVal OrdnerName As String)
        Dim _File, _Filepfad As String
        Dim StringPos, Zaehler As Integer
        Dim FzgID As String
        'Wird aufgerufen z.B. vom Button Löschen im Fahrzeugdialog. Es wird Das Fahrzeug 
        'mit der ID LoeschenFzgID() aus dem Ordner Costs/DriverLog gelöscht

        If Not IsNothing(LoeschenFzgID) Then
            ' Dir with a pattern starts a new listing, and the later Dir() calls without arguments
            ' continue that same listing.
            _File = Dir(HomePfad & "\" & OrdnerName & "\" & "*.km", Microsoft.VisualBasic.FileAttribute.Normal)
            If _File = "" Then
                Exit Sub
            End If
            FzgID = ""
            ' The ID is taken from the characters before the first "_" in the file name; for
            ' example, 12_Kosten_... gives "12".
            StringPos = 1
            Do
                If Mid(_File, StringPos, 1) = "_" Then
                    Exit Do
                Else
                    FzgID = FzgID & Mid(_File, StringPos, 1)
                End If
                StringPos = StringPos + 1
            Loop
            For Zaehler = 0 To UBound(LoeschenFzgID)
                ' CDbl turns that prefix into a number for the comparison, so a name whose prefix
                ' is not numeric raises a conversion error.
                If CDbl(FzgID) = LoeschenFzgID(Zaehler) Then
                    _Filepfad = HomePfad & "\" & OrdnerName & "\" & _File
                    Kill(_Filepfad)
                End If
            Next
            ' Repeats the same prefix check for each further file that Dir() returns.
            Do
                _File = Dir()
                If _File = "" Then
                    Exit Do
                End If
                StringPos = 1
                FzgID = ""
                Do
                    If Mid(_File, StringPos, 1) = "_" Then
                        Exit Do
                    Else
                        FzgID = FzgID & Mid(_File, StringPos, 1)
                    End If
                    StringPos = StringPos + 1
                Loop
                For Zaehler = 0 To UBound(LoeschenFzgID)
                    If CDbl(FzgID) = LoeschenFzgID(Zaehler) Then
                        _Filepfad = HomePfad & "\" & OrdnerName & "\" & _File
                        Kill(_Filepfad)
                    End If
                Next
            Loop
        End If
    End Sub
#End Region

#Region "Daten werden eingelesen"
    ''' <summary>
    ''' Reads the nine lines in the order Write_Optionen writes them; only a missing file is caught
    ''' and replaced by defaults, while other read or conversion errors reach the caller.
    ''' </summary>
    Public Sub Read_Optionen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Optionen.km"
        Dim D_Stream As IO.StreamReader

        Try
            Datei = New IO.FileStream _
            (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

            D_Stream = New IO.StreamReader(Datei)

            Optionen.StdWaehrung.Name = D_Stream.ReadLine
            Optionen.StdWaehrung.Faktor = CSng(D_Stream.ReadLine)
            Optionen.StdWaehrung.Datum = CDate(D_Stream.ReadLine)
            Optionen.DefFzgID = CInt(D_Stream.ReadLine)
            Optionen.Sprache = D_Stream.ReadLine
            Optionen.BemSpeichern = CBool(D_Stream.ReadLine)
            Optionen.HinwAnz = CBool(D_Stream.ReadLine)
            Optionen.HinwFahrtBuchAnz = CBool(D_Stream.ReadLine)
            Optionen.Vollversion = CBool(D_Stream.ReadLine)

            D_Stream.Close()

        Catch e As IO.FileNotFoundException
            ' The defaults are EUR at factor 1 dated today, no vehicle selected (-1), German as
            ' the language, remarks saved and both hint flags on.
            Optionen.StdWaehrung.Name = "EUR"
            Optionen.StdWaehrung.Faktor = 1.0F
            Optionen.StdWaehrung.Datum = Today.Date
            Optionen.DefFzgID = -1
            Optionen.Sprache = "Deutsch"
            Optionen.BemSpeichern = True
            Optionen.HinwAnz = True
            Optionen.HinwFahrtBuchAnz = True
            Optionen.Vollversion = False
        End Try
    End Sub

    ''' <summary>
    ''' Reads twelve lines in Write_GrafikOptionen's order; TrimEnd removes trailing whitespace
    ''' before FromHtml and CBool parse each value.
    ''' </summary>
    Public Sub Read_GrafikOptionen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\GrafikOptionen.km"
        Dim D_Stream As IO.StreamReader

        Try
            Datei = New IO.FileStream(Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

            D_Stream = New IO.StreamReader(Datei)

            GrafikOptionen.Farbe_Hintergrund_Kraftst = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Saeule_KraftstVerbr = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Linie_Mittelwert = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Linie_KraftstKosten = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Check_WerteAnzeigen_Kraftst = CBool(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Hintergrund_Gesamt = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Saeule_Tanken = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Saeule_Service = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Saeule_FixeKosten = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Farbe_Saeule_Sonstiges = FromHtml(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Check_WerteAnzeigen_Gesamt = CBool(D_Stream.ReadLine.TrimEnd())
            GrafikOptionen.Saeulendiagramm = CBool(D_Stream.ReadLine.TrimEnd())

            D_Stream.Close()

        Catch e As IO.FileNotFoundException
            ' These defaults are used only when the file does not exist.
            GrafikOptionen.Farbe_Hintergrund_Kraftst = Color.White
            GrafikOptionen.Farbe_Saeule_KraftstVerbr = Color.Gray
            GrafikOptionen.Farbe_Linie_Mittelwert = Color.Red
            GrafikOptionen.Farbe_Linie_KraftstKosten = Color.Black
            GrafikOptionen.Check_WerteAnzeigen_Kraftst = True
            GrafikOptionen.Farbe_Hintergrund_Gesamt = Color.White
            GrafikOptionen.Farbe_Saeule_Tanken = Color.Gray
            GrafikOptionen.Farbe_Saeule_Service = Color.Green
            GrafikOptionen.Farbe_Saeule_FixeKosten = Color.Blue
            GrafikOptionen.Farbe_Saeule_Sonstiges = Color.Yellow
            GrafikOptionen.Check_WerteAnzeigen_Gesamt = True
            GrafikOptionen.Saeulendiagramm = False
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Waehrung from scratch: index 0 is always EUR at factor 1 dated today, and the
    ''' stored currencies follow from index 1.
    ''' </summary>
    Public Sub Read_Waehrungen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Waehrungen.km"
        Dim D_Stream As IO.BinaryReader
        Dim Zaehler As Integer

        ' OpenOrCreate makes an empty file when none exists, so the loop does not run and only EUR
        ' remains.
        Datei = New IO.FileStream _
        (Filepfad, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)

        D_Stream = New IO.BinaryReader(Datei)

        ReDim Waehrung(0)
        Waehrung(0).Name = "EUR"
        Waehrung(0).Faktor = 1.0F
        Waehrung(0).Datum = Microsoft.VisualBasic.Today
        Try
            Zaehler = 1
            ' PeekChar returns -1 at the end of the stream, which ends the loop after the last
            ' complete record of three strings.
            Do Until D_Stream.PeekChar = -1
                ReDim Preserve Waehrung(Zaehler)
                Waehrung(Zaehler).Name = D_Stream.ReadString
                Waehrung(Zaehler).Faktor = CSng(D_Stream.ReadString)
                Waehrung(Zaehler).Datum = CDate(D_Stream.ReadString)
                Zaehler = Zaehler + 1
            Loop
        Catch e As IO.EndOfStreamException
            Exit Sub
        Finally
            ' Finally closes the reader both after a normal end and after the early exit.
            D_Stream.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads five-line vehicle records until a name line reads "#", growing Fahrzeuge by one slot
    ''' per record starting from index 0.
    ''' </summary>
    Public Sub Read_FzgListe()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Fahrzeuge.km"
        Dim D_Stream As IO.StreamReader
        Dim FzgIndize As Integer
        Dim FzgName As String

        Try
            Datei = New IO.FileStream _
            (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

            D_Stream = New IO.StreamReader(Datei)
            FzgIndize = 0

            Do
                FzgName = D_Stream.ReadLine
                If FzgName = "#" Then
                    Exit Do
                End If
                ReDim Preserve Fahrzeuge(FzgIndize)
                Fahrzeuge(FzgIndize).Name = FzgName
                Fahrzeuge(FzgIndize).Kraftstoff = D_Stream.ReadLine
                Fahrzeuge(FzgIndize).KmStand = CInt(D_Stream.ReadLine)
                Fahrzeuge(FzgIndize).Baujahr = CInt(D_Stream.ReadLine)
                Fahrzeuge(FzgIndize).ID = CInt(D_Stream.ReadLine)
                FzgIndize = FzgIndize + 1
            Loop
            D_Stream.Close()

        Catch e As IO.FileNotFoundException
            ' A missing list leaves no vehicles and clears the selected vehicle, so the
            ' per-vehicle readers that check DefFzgID skip their files.
            Fahrzeuge = Nothing
            Optionen.DefFzgID = -1
        End Try
    End Sub

    ''' <summary>
    ''' Always starts from a new empty six-column table, so with no selected vehicle or no file the
    ''' month shows no costs.
    ''' </summary>
    Public Sub Read_Kosten()
        Dim Datei As IO.FileStream
        Dim Filepfad As String
        Dim D_Stream As IO.StreamReader
        Dim Werte_1 As String
        Dim TabellenZeile As DataRow


        TabelleKosten = New DataTable("Kosten")

        TabelleKosten.Columns.Add("Kostenart")
        TabelleKosten.Columns.Add("Datum")
        TabelleKosten.Columns.Add("Bemerkungen_1")
        TabelleKosten.Columns.Add("Bemerkungen_2")
        TabelleKosten.Columns.Add("Betrag")
        TabelleKosten.Columns.Add("Waehrung")

        If Optionen.DefFzgID > -1 Then
            Filepfad = HomePfad & "\Costs\" & Optionen.DefFzgID & _
                       "_Kosten_" & Datum.Year & "_" & Datum.Month & ".km"
            Try
                Datei = New IO.FileStream _
                (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

                D_Stream = New IO.StreamReader(Datei)

                Do
                    ' A "$" line starts a record, and the remark lines up to "#" are joined with
                    ' "; "; for example, the lines "Oil" and "Filter" give "Oil; Filter".
                    If D_Stream.ReadLine = "$" Then
                        TabellenZeile = TabelleKosten.NewRow

                        TabellenZeile.Item(0) = D_Stream.ReadLine
                        TabellenZeile.Item(1) = CType(D_Stream.ReadLine, Date)
                        TabellenZeile.Item(2) = D_Stream.ReadLine
                        'Hier wird die Bemerkunge zusammengesetzt
                        Werte_1 = D_Stream.ReadLine
                        Do Until Werte_1 = "#"
                            TabellenZeile.Item(2) = TabellenZeile.Item(2) & "; " & Werte_1
                            Werte_1 = D_Stream.ReadLine
                        Loop
                        TabellenZeile.Item(3) = D_Stream.ReadLine
                        ' The amount is parsed again and stored as text with two decimals; for
                        ' example, 12,5 becomes 12,50 under a culture that uses a decimal comma.
                        TabellenZeile.Item(4) = Format(CSng(D_Stream.ReadLine), "0.00")
                        TabellenZeile.Item(5) = D_Stream.ReadLine

                        TabelleKosten.Rows.Add(TabellenZeile)
                    ElseIf D_Stream.ReadLine = "" Then
                        Exit Do
                    End If

                Loop

                D_Stream.Close()

            Catch e As IO.FileNotFoundException
                Exit Sub
            Finally
                ' D_Stream stays Nothing when opening the file failed, hence the check before
                ' closing.
                If Not IsNothing(D_Stream) Then D_Stream.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads a cost file at a path the caller gives into TempTabelle, using the same record format
    ''' as Read_Kosten; DateiVorhanden reports whether the file existed and yielded at least one
    ''' row.
    ''' </summary>
    Public Sub Read_TempKosten(ByRef TempTabelle As DataTable, ByVal Pfad As String, _
                           ByRef DateiVorhanden As Boolean)
        Dim Datei As IO.FileStream
        Dim D_Stream As IO.StreamReader
        Dim Werte_1 As String
        Dim TabellenZeile As DataRow

        'Soll testen obs die Datei gibt, wenn nicht wird ein False zurueckgegeben
        'Wenn die Datei existiert, werden die Daten ausgelesen, die Tabelle enthaelt
        'anschliessend die Werte und Variable DateiVorhanden wird TRUE zurueckgegeben.

        TempTabelle = New DataTable("Kosten")

        TempTabelle.Columns.Add("Kostenart")
        TempTabelle.Columns.Add("Datum")
        TempTabelle.Columns.Add("Bemerkungen_1")
        TempTabelle.Columns.Add("Bemerkungen_2")
        TempTabelle.Columns.Add("Betrag")
        TempTabelle.Columns.Add("Waehrung")

        ' When no vehicle is selected, the table stays empty and DateiVorhanden keeps whatever
        ' value the caller passed in.
        If Optionen.DefFzgID > -1 Then

            Try
                Datei = New IO.FileStream _
                (Pfad, IO.FileMode.Open, IO.FileAccess.Read)

                D_Stream = New IO.StreamReader(Datei)
                DateiVorhanden = True

                Do
                    If D_Stream.ReadLine = "$" Then
                        TabellenZeile = TempTabelle.NewRow

                        TabellenZeile.Item(0) = D_Stream.ReadLine
                        TabellenZeile.Item(1) = CType(D_Stream.ReadLine, Date)
                        TabellenZeile.Item(2) = D_Stream.ReadLine
                        'Hier wird die Bemerkunge zusammengesetzt
                        Werte_1 = D_Stream.ReadLine
                        Do Until Werte_1 = "#"
                            TabellenZeile.Item(2) = TabellenZeile.Item(2) & "; " & Werte_1
                            Werte_1 = D_Stream.ReadLine
                        Loop
                        TabellenZeile.Item(3) = D_Stream.ReadLine
                        TabellenZeile.Item(4) = Format(CSng(D_Stream.ReadLine), "0.00")
                        TabellenZeile.Item(5) = D_Stream.ReadLine

                        TempTabelle.Rows.Add(TabellenZeile)
                    ElseIf D_Stream.ReadLine = "" Then
                        ' A file that exists but holds no records counts as absent.
                        If TempTabelle.Rows.Count = 0 Then DateiVorhanden = False
                        Exit Do
                    End If
                Loop
                D_Stream.Close()
            Catch e As IO.FileNotFoundException
                DateiVorhanden = False
                Exit Sub
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Clears all twelve months to zero first, so a missing or empty file leaves a zero summary.
    ''' </summary>
    Public Sub Read_JahresUebersGesamt()
        Dim Datei As IO.FileStream
        Dim Filepfad As String
        Dim D_Stream As IO.StreamReader
        Dim Lesen As String
        Dim AktuellerMonat As Integer

        For AktuellerMonat = 0 To 11
            JahresUebersicht(AktuellerMonat).SummeTanken = 0.0F
            JahresUebersicht(AktuellerMonat).SummeService = 0.0F
            JahresUebersicht(AktuellerMonat).SummeFixKosten = 0.0F
            JahresUebersicht(AktuellerMonat).SummeSonstiges = 0.0F
        Next

        If Optionen.DefFzgID > -1 Then

            Filepfad = HomePfad & "\Costs\" & Optionen.DefFzgID & _
                    "_JahresUebers_" & Datum.Year & ".km"
            Try
                Datei = New IO.FileStream _
                (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

                D_Stream = New IO.StreamReader(Datei)

                ' Reads four lines per month; an empty first line for a month stops reading and
                ' leaves the remaining months at zero.
                For AktuellerMonat = 0 To 11
                    'Auslesen ob der datensatz enmtaset oder leer ist
                    Lesen = D_Stream.ReadLine
                    If Lesen = "" Then
                        D_Stream.Close()
                        'exit sub wenn datensatz leer ist
                        Exit Sub
                    Else
                        'solange die Datei existiert und nicht leer ist werden die Daten eingelsen
                        JahresUebersicht(AktuellerMonat).SummeTanken = CSng(Lesen)
                        Lesen = D_Stream.ReadLine
                        JahresUebersicht(AktuellerMonat).SummeService = CSng(Lesen)
                        Lesen = D_Stream.ReadLine
                        JahresUebersicht(AktuellerMonat).SummeFixKosten = CSng(Lesen)
                        Lesen = D_Stream.ReadLine
                        JahresUebersicht(AktuellerMonat).SummeSonstiges = CSng(Lesen)
                    End If
                Next

                D_Stream.Close()

            Catch e As IO.FileNotFoundException
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets every month's arrays to Nothing first, so data loaded for a previous vehicle or year
    ''' does not remain.
    ''' </summary>
    Public Sub Read_JahresVerbrauch()
        Dim Datei As IO.FileStream
        Dim Filepfad As String
        Dim D_Stream As IO.StreamReader
        Dim Lesen As String
        Dim AktuellerMonat As Integer
        Dim Indize As Integer

        For AktuellerMonat = 0 To 11
            JahrVerbr(AktuellerMonat).Datum = Nothing
            JahrVerbr(AktuellerMonat).KmStand = Nothing
            JahrVerbr(AktuellerMonat).Liter = Nothing
            JahrVerbr(AktuellerMonat).Kosten = Nothing
        Next

        If Optionen.DefFzgID > -1 Then

            Filepfad = HomePfad & "\Costs\" & Optionen.DefFzgID & _
                    "_JahresVerbrauch_" & Datum.Year & ".km"
            Try
                Datei = New IO.FileStream _
                (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

                D_Stream = New IO.StreamReader(Datei)

                AktuellerMonat = 0
                'In dieser Schleife werden die Daten des Jahresverbrauches ausgelesen
                'Der Datensatz ist wie folgt:
                '1. Ist die gelesene Zeile leer, wird die Datei geschlossen
                '2. Ein $ trennt die Monate voneinander; nach dem letzten Monat wird
                'das Lesen beendet
                '3. Sonst folgen Datum, km-Stand, Liter und Kosten. Die Arrays des Monats
                'werden dafuer mit Redim preserve erweitert
                Do
                    Lesen = D_Stream.ReadLine
                    If Lesen = "" Then
                        D_Stream.Close()
                        'exit sub wenn datensatz leer ist
                        Exit Sub
                    ElseIf Lesen = "$" Then
                        ' The twelfth "$" ends reading; each earlier one moves on to the next
                        ' month.
                        If AktuellerMonat = 11 Then
                            Exit Do
                        Else
                            AktuellerMonat = AktuellerMonat + 1
                        End If
                    Else
                        ' The first entry of a month allocates all four arrays with one slot each,
                        ' and later entries grow them together by one; for example, a third entry
                        ' sets Indize to 2.
                        If IsNothing(JahrVerbr(AktuellerMonat).Datum) Then
                            ReDim JahrVerbr(AktuellerMonat).Datum(0)
                            ReDim JahrVerbr(AktuellerMonat).KmStand(0)
                            ReDim JahrVerbr(AktuellerMonat).Liter(0)
                            ReDim JahrVerbr(AktuellerMonat).Kosten(0)
                            JahrVerbr(AktuellerMonat).Datum(0) = CType(Lesen, Date)
                            JahrVerbr(AktuellerMonat).KmStand(0) = CInt(D_Stream.ReadLine)
                            JahrVerbr(AktuellerMonat).Liter(0) = CSng(D_Stream.ReadLine)
                            JahrVerbr(AktuellerMonat).Kosten(0) = CSng(D_Stream.ReadLine)
                        Else
                            Indize = UBound(JahrVerbr(AktuellerMonat).Datum) + 1
                            ReDim Preserve JahrVerbr(AktuellerMonat).Datum(Indize)
                            ReDim Preserve JahrVerbr(AktuellerMonat).KmStand(Indize)
                            ReDim Preserve JahrVerbr(AktuellerMonat).Liter(Indize)
                            ReDim Preserve JahrVerbr(AktuellerMonat).Kosten(Indize)

                            JahrVerbr(AktuellerMonat).Datum(Indize) = CType(Lesen, Date)
                            JahrVerbr(AktuellerMonat).KmStand(Indize) = CInt(D_Stream.ReadLine)
                            JahrVerbr(AktuellerMonat).Liter(Indize) = CSng(D_Stream.ReadLine)
                            JahrVerbr(AktuellerMonat).Kosten(Indize) = CSng(D_Stream.ReadLine)
                        End If
                    End If


                Loop

                D_Stream.Close()

            Catch e As IO.FileNotFoundException
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the three "#"-closed sections written by Write_Bemerkungen and appends each line to
    ''' its section's list; the lists are not cleared first, so the file's entries go after any
    ''' entries already held.
    ''' </summary>
    Public Sub Read_Bemerkungen()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\Bemerkungen.km"
        Dim D_Stream As IO.StreamReader
        Dim Interrupt As Integer
        Dim Lesen As String

        Try
            Datei = New IO.FileStream _
            (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

            D_Stream = New IO.StreamReader(Datei)
            Interrupt = 0

            Do
                Lesen = D_Stream.ReadLine
                If Lesen = "#" Then
                    Interrupt = Interrupt + 1
                    ' After the third marker all three sections have been read.
                    If Interrupt = 3 Then
                        Exit Do
                    End If
                Else
                    Select Case Interrupt
                        Case 0
                            If Not IsNothing(Bemerkungen.Service) Then
                                ReDim Preserve Bemerkungen.Service(UBound(Bemerkungen.Service) + 1)
                                Bemerkungen.Service(UBound(Bemerkungen.Service)) = Lesen
                            Else
                                ReDim Bemerkungen.Service(0)
                                Bemerkungen.Service(0) = Lesen
                            End If
                        Case 1
                            If Not IsNothing(Bemerkungen.FixeKosten) Then
                                ReDim Preserve Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten) + 1)
                                Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten)) = Lesen
                            Else
                                ReDim Bemerkungen.FixeKosten(0)
                                Bemerkungen.FixeKosten(0) = Lesen
                            End If
                        Case 2
                            If Not IsNothing(Bemerkungen.Sonstiges) Then
                                ReDim Preserve Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges) + 1)
                                Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges)) = Lesen
                            Else
                                ReDim Bemerkungen.Sonstiges(0)
                                Bemerkungen.Sonstiges(0) = Lesen
                            End If
                        Case Else
                            Exit Do
                    End Select
                End If
            Loop
            D_Stream.Close()

        Catch e As IO.FileNotFoundException
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds TabelleFahrtenbuch as an empty eight-column text table, then adds one row for each
    ''' eight-line record until the "#" line; a missing file leaves the table empty.
    ''' </summary>
    Public Sub Read_Fahrtenbuch()
        Dim Datei As IO.FileStream
        Dim Filepfad As String
        Dim D_Stream As IO.StreamReader
        Dim _Lesen As String
        Dim TabellenZeile As DataRow

        TabelleFahrtenbuch = New DataTable("Fahrtenbuch")

        TabelleFahrtenbuch.Columns.Add("Start")
        TabelleFahrtenbuch.Columns.Add("Ende")
        TabelleFahrtenbuch.Columns.Add("km-Start")
        TabelleFahrtenbuch.Columns.Add("km-Ende")
        TabelleFahrtenbuch.Columns.Add("km-gefahren")
        TabelleFahrtenbuch.Columns.Add("Reiseziel")
        TabelleFahrtenbuch.Columns.Add("Reisezweck")
        TabelleFahrtenbuch.Columns.Add("Besuchte Personen")

        Filepfad = HomePfad & "\DriverLog\" & Optionen.DefFzgID & _
                   "_Fahrtenbuch_" & Datum.Year & "_" & Datum.Month & ".km"

        Try
            Datei = New IO.FileStream _
            (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)
            D_Stream = New IO.StreamReader(Datei)

            Do
                _Lesen = D_Stream.ReadLine
                If _Lesen = "#" Then
                    Exit Do
                Else
                    TabellenZeile = TabelleFahrtenbuch.NewRow

                    TabellenZeile.Item(0) = _Lesen
                    TabellenZeile.Item(1) = D_Stream.ReadLine
                    TabellenZeile.Item(2) = D_Stream.ReadLine
                    TabellenZeile.Item(3) = D_Stream.ReadLine
                    TabellenZeile.Item(4) = D_Stream.ReadLine
                    TabellenZeile.Item(5) = D_Stream.ReadLine
                    TabellenZeile.Item(6) = D_Stream.ReadLine
                    TabellenZeile.Item(7) = D_Stream.ReadLine

                    TabelleFahrtenbuch.Rows.Add(TabellenZeile)
                End If
            Loop
            D_Stream.Close()

        Catch e As IO.FileNotFoundException
        End Try
    End Sub

    ''' <summary>
    ''' Sizes HinwZeitGest to two flags, then reads them from the file, or sets both to False when
    ''' the file is missing.
    ''' </summary>
    Public Sub Read_HinwZeitGest()
        Dim Datei As IO.FileStream
        Dim Filepfad As String = HomePfad & "\Preferences\HinwZeitGest.km"
        Dim D_Stream As IO.StreamReader

        ReDim HinwZeitGest(1)
        Try
            Datei = New IO.FileStream _
            (Filepfad, IO.FileMode.Open, IO.FileAccess.Read)

            D_Stream = New IO.StreamReader(Datei)

            HinwZeitGest(0) = CBool(D_Stream.ReadLine)
            HinwZeitGest(1) = CBool(D_Stream.ReadLine)
            D_Stream.Close()

        Catch e As IO.FileNotFoundException
            HinwZeitGest(0) = False
            HinwZeitGest(1) = False
            Exit Sub
        End Try
        ' From January to April both flags are reset to False whatever the file held; this reset
        ' is not written back here.
        If Microsoft.VisualBasic.Today.Month < 5 Then
            HinwZeitGest(0) = False
            HinwZeitGest(1) = False
        End If
    End Sub

    ''' <summary>
    ''' Fills in the cost category names in both languages; the same index names the same category
    ''' in each list.
    ''' </summary>
    Public Sub Establish_Kostenarten()
        ReDim Kostenarten_De(3)
        Kostenarten_De(0) = "Tanken"
        Kostenarten_De(1) = "Service"
        Kostenarten_De(2) = "Fixe Kosten"
        Kostenarten_De(3) = "Sonstiges"

        ReDim Kostenarten_Eng(3)
        Kostenarten_Eng(0) = "Fuel"
        Kostenarten_Eng(1) = "Service"
        Kostenarten_Eng(2) = "Fix costs"
        Kostenarten_Eng(3) = "Miscellaneous"
    End Sub
#End Region

#Region "Leere Dateien löschen"
    ''' <summary>
    ''' Deletes each .km file in the given subfolder whose first line is empty, missing or "#",
    ''' which covers the empty files the writers produce when there is nothing to store.
    ''' </summary>
    Public Sub Del_LeereDateien(ByVal Ordner As String)
        Dim _File As String
        Dim D_Stream As IO.StreamReader
        Dim Datei As IO.FileStream
        Dim Lesen As String
        Dim D_Pfad As String

        _File = Dir(HomePfad & "\" & Ordner & "\" & "*.km", Microsoft.VisualBasic.FileAttribute.Normal)
        If _File = "" Then
            Exit Sub
        End If
        D_Pfad = HomePfad & "\" & Ordner & "\" & _File
        Datei = New IO.FileStream(D_Pfad, IO.FileMode.Open, IO.FileAccess.Read)
        D_Stream = New IO.StreamReader(Datei)
        ' ReadLine on an empty file returns Nothing, which compares equal to "" and so also marks
        ' the file for deletion.
        Lesen = D_Stream.ReadLine

        Try
            If Lesen = "" Or Lesen = "#" Then
                ' The reader is closed before Kill so the file is not held open while it is
                ' deleted.
                D_Stream.Close()
                D_Pfad = HomePfad & "\" & Ordner & "\" & _File
                Kill(D_Pfad)
            End If
        Catch E As IO.EndOfStreamException
            D_Stream.Close()
            D_Pfad = HomePfad & "\" & Ordner & "\" & _File
            Kill(D_Pfad)
            Exit Try
        Finally
            D_Stream.Close()
        End Try

        Do
            ' Continues the Dir listing started above and repeats the same check for each further
            ' file.
            _File = Dir()
            If _File = "" Then
                Exit Do
            End If

            D_Pfad = HomePfad & "\" & Ordner & "\" & _File
            Datei = New IO.FileStream(D_Pfad, IO.FileMode.Open, IO.FileAccess.Read)
            D_Stream = New IO.StreamReader(Datei)
            Lesen = D_Stream.ReadLine

            Try
                If Lesen = "" Or Lesen = "#" Then
                    D_Stream.Close()
                    D_Pfad = HomePfad & "\" & Ordner & "\" & _File
                    Kill(D_Pfad)
                End If
            Catch E As IO.EndOfStreamException
                D_Stream.Close()
                D_Pfad = HomePfad & "\" & Ordner & "\" & _File
                Kill(D_Pfad)
                Exit Try
            Finally
                D_Stream.Close()
            End Try


        Loop
    End Sub
#End Region

End Module
