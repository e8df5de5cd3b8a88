' Keeps the program's shared state in module-level variables and moves it between memory and text
' or binary files below the relative folder Source, which is resolved against the current working
' directory. The Read_ procedures fill globals from their files and treat a missing file as
' defaults or as no data. The Write_ procedures recreate their file with FileMode.Create, in the
' same line order the matching reader consumes. Per-vehicle files for costs, yearly totals,
' consumption and the logbook are named from Optionen.DefFzgID and the year and month of Datum.
' Read_Optionen, then Read_FzgListe (which can reset the ID to -1), must run and Datum must be set
' before those files are loaded or saved. Del_AlteDaten and Del_LeereDateien prune a folder of
' files that belong to deleted vehicles or hold nothing.
Option Explicit On

Imports System
Imports System.IO

Module mdlDateiInOut

    '''''''''''''''''''
    'Eigene Strukturen
    '''''''''''''''''''

    Public Structure Waehr
        Dim Name As String
        Dim Faktor As Single
        Dim Datum As Date
    End Structure

    ''' <summary>
    ''' Settings record stored one field per line by Read_Optionen and Write_Optionen, in field
    ''' order. DefFzgID = -1 marks "no vehicle", and the per-vehicle cost and consumption readers
    ''' then skip file access.
    ''' </summary>
    Public Structure StdEinst
        Dim StdWaehrung As Waehr
        Dim DefFzgID As Integer
        Dim Sprache As String
        Dim BemSpeichern As Boolean
        Dim HinwAnz As Boolean
        Dim HinwFahrtBuchAnz As Boolean
        Dim Vollversion As Boolean
    End Structure

    ''' <summary>
    ''' One vehicle, stored as five lines in Fahrzeuge.km. ID is the number that prefixes every
    ''' per-vehicle file name, and Del_AlteDaten parses that prefix back out.
    ''' </summary>
    Public Structure Fzg
        Dim Name As String
        Dim KmStand As Integer
        Dim Kraftstoff As String
        Dim Baujahr As Integer
        Dim ID As Integer
    End Structure

    ''' <summary>
    ''' Three remark lists that stay Nothing until a first entry is read. They are stored as three
    ''' blocks, each closed by a "#" line.
    ''' </summary>
    Public Structure Bemerk
        Dim Service() As String
        Dim FixeKosten() As String
        Dim Sonstiges() As String
    End Structure

    ''' <summary>
    ''' The colors are persisted as HTML color strings through ColorTranslator, one per line,
    ''' followed by the Check_WerteAnzeigen flag.
    ''' </summary>
    Public Structure GrafikEinst
        Dim Farbe_Hintergrund, Farbe_Saeule_KraftstVerbr, Farbe_Linie_Mittelwert, Farbe_Linie_KraftstKosten _
            , Farbe_Saeule_Service, Farbe_Saeule_FixeKosten, Farbe_Saeule_Sonstiges As Color
        Dim Check_WerteAnzeigen As Boolean
    End Structure

    Public Structure Vebrauch
        Dim Datum As Date
        Dim KmStand As Integer
        Dim Liter As Single
        Dim Kosten As Single
    End Structure

    ''' <summary>
    ''' Four sums in the same order as Kostenarten_De and Kostenarten_Eng: fuel, service, fixed
    ''' costs and miscellaneous.
    ''' </summary>
    Public Structure Uebers
        Dim SummeTanken As Single
        Dim SummeService As Single
        Dim SummeFixKosten As Single
        Dim SummeSonstiges As Single
    End Structure

    ''' <summary>
    ''' Parallel arrays where the same index in all four arrays forms one record. A month with no
    ''' records keeps all four arrays Nothing, and the consumption reader and writer test for that.
    ''' </summary>
    Public Structure JahresVebrauch
        Dim Datum() As Date
        Dim KmStand() As Integer
        Dim Liter() As Single
        Dim Kosten() As Single
    End Structure

    '''''''''''''''''''''''''
    'Strukturen für Variablen
    '''''''''''''''''''''''''

    Public Optionen As StdEinst
    ''' <summary>
    ''' Index 0 always holds the built-in EUR entry created by Read_Waehrungen. Entries from the
    ''' file start at index 1, and Write_Waehrungen saves only those.
    ''' </summary>
    Public Waehrung() As Waehr
    Public Fahrzeuge() As Fzg
    ''' <summary>
    ''' IDs of removed vehicles. Del_AlteDaten deletes every file whose name prefix matches one of
    ''' them, and it does nothing while this is Nothing.
    ''' </summary>
    Public LoeschenFzgID() As Integer
    Public Bemerkungen As Bemerk
    Public TempOptionen As StdEinst
    Public TempWaehrungen() As Waehr
    Public TempFahrzeuge() As Fzg
    Public TempLoeschenFzgID() As Integer
    ''' <summary>
    ''' Read_Kosten assigns a new DataTable to this variable on every call, so any reference taken
    ''' earlier keeps pointing at the old instance.
    ''' </summary>
    Public TabelleKosten As New DataTable("Kosten")
    Public TabelleKostenAnzeige As New DataTable("KostenAnzeige")
    Public ViewTabelleKostenAnzeige As New DataView(TabelleKostenAnzeige)
    Public TabelleFahrtenbuch As New DataTable("Fahrtenbuch")
    ''' <summary>
    ''' The view wraps the table instance created on this line. Read_Fahrtenbuch assigns a new
    ''' DataTable to TabelleFahrtenbuch, and this view does not follow that change by itself.
    ''' </summary>
    Public ViewTabelleFahrtenbuch As New DataView(TabelleFahrtenbuch)
    Public TabelleFahrtenbuchAnzeige As New DataTable("FahrtenbuchAnzeige")
    Public ViewTabelleFahrtenbuchAnzeige As New DataView(TabelleFahrtenbuchAnzeige)
    Public BemerkungenLoeschen As Boolean = False
    Public TempBemerkungenLoeschen As Boolean = False
    ''' <summary>
    ''' Two flags, allocated by Read_HinwZeitGest. Write_HinwZeitGest indexes them directly, so the
    ''' reader has to run first.
    ''' </summary>
    Public HinwZeitGest() As Boolean
    ''' <summary>
    ''' Twelve slots, one for each four-line block of the yearly overview file, filled in file
    ''' order.
    ''' </summary>
    Public JahresUebersicht(11) As Uebers
    Public MonatsUebersicht As Uebers
    Public MonatVerbr() As Vebrauch
    ''' <summary>
    ''' Twelve slots, one for each "$"-terminated section of the yearly consumption file.
    ''' </summary>
    Public JahrVerbr(11) As JahresVebrauch
    Public Kostenarten_De() As String
    Public Kostenarten_Eng() As String
    Public Datum As Date 'Wird bei Start initialisiert und enthält später das Datum der momentan bearbeiteten Angaben
    Public FormHaupt As frmHaupt
    Public FormOptionen As frmOptionen
    Public GrafikOptionen As GrafikEinst


    ''''''''''
    'Funktion
    ''''''''''

    Public Sub Read_Optionen() 'Liest die allgemeinen Optionen

        ' Reads nine lines in exactly the order Write_Optionen writes them. Only
        ' FileNotFoundException is caught, so a malformed line, such as text that CBool cannot
        ' convert, or a missing Source folder (DirectoryNotFoundException) propagates to the
        ' caller.
        Dim Dateipfad As String = "Source\Optionen.km"
        Try
            'Datei + Stream öffnen          
            Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
            Dim myStreamReader As New StreamReader(myFileStream)

            'Variableninhalte lesen
            Optionen.StdWaehrung.Name = myStreamReader.ReadLine
            ' CSng and CDate parse with the current culture, matching the CStr used when writing.
            ' For example, a factor of 1.5 written as "1,5" under a German culture reads back
            ' correctly only under a culture with the same decimal separator.
            Optionen.StdWaehrung.Faktor = CSng(myStreamReader.ReadLine)
            Optionen.StdWaehrung.Datum = CDate(myStreamReader.ReadLine)
            Optionen.DefFzgID = CInt(myStreamReader.ReadLine)
            Optionen.Sprache = myStreamReader.ReadLine
            Optionen.BemSpeichern = CBool(myStreamReader.ReadLine)
            Optionen.HinwAnz = CBool(myStreamReader.ReadLine)
            Optionen.HinwFahrtBuchAnz = CBool(myStreamReader.ReadLine)
            Optionen.Vollversion = CBool(myStreamReader.ReadLine)

            myStreamReader.Close()

        Catch ex As FileNotFoundException

            ' Defaults for a first start. DefFzgID -1 keeps Read_Kosten, Read_TempKosten,
            ' Read_JahresUebersGesamt and Read_JahresVerbrauch from touching any file until a
            ' vehicle is chosen.
            Optionen.StdWaehrung.Name = "EUR"
            Optionen.StdWaehrung.Faktor = 1
            Optionen.StdWaehrung.Datum = Today.Date
            Optionen.DefFzgID = -1
            Optionen.Sprache = "Deutsch"
            Optionen.BemSpeichern = True
            Optionen.HinwAnz = True
            Optionen.HinwFahrtBuchAnz = True
            Optionen.Vollversion = False

        End Try

    End Sub

    Public Sub Write_Optionen()

        ' FileMode.Create truncates an existing file. If a line is added or moved here,
        ' Read_Optionen must change in step, because the format has no field names.
        Dim Dateipfad As String = "Source\Optionen.km"
        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        'Variableninhalte eintragen
        myStreamWriter.WriteLine(Optionen.StdWaehrung.Name)
        myStreamWriter.WriteLine(CStr(Optionen.StdWaehrung.Faktor))
        myStreamWriter.WriteLine(CStr(Optionen.StdWaehrung.Datum))
        myStreamWriter.WriteLine(CStr(Optionen.DefFzgID))
        myStreamWriter.WriteLine(Optionen.Sprache)
        myStreamWriter.WriteLine(CStr(Optionen.BemSpeichern))
        myStreamWriter.WriteLine(CStr(Optionen.HinwAnz))
        myStreamWriter.WriteLine(CStr(Optionen.HinwFahrtBuchAnz))
        myStreamWriter.WriteLine(CStr(Optionen.Vollversion))

        myStreamWriter.Close()

    End Sub

    Public Sub Read_GrafikOptionen()

        ' Eight lines: seven colors in structure order, then the flag. TrimEnd strips trailing
        ' whitespace before each value is parsed.
        Dim Dateipfad As String = "Source\GrafikOptionen.km"
        Try
            'Datei + Stream öffnen          
            Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
            Dim myStreamReader As New StreamReader(myFileStream)

            'Variableninhalte lesen
            GrafikOptionen.Farbe_Hintergrund = System.Drawing.ColorTranslator.FromHtml(myStreamReader.ReadLine.TrimEnd)
            GrafikOptionen.Farbe_Saeule_KraftstVerbr = System.Drawing.ColorTranslator.FromHtml(myStreamReader.ReadLine.TrimEnd)
            GrafikOptionen.Farbe_Linie_Mittelwert = System.Drawing.ColorTranslator.FromHtml(myStreamReader.ReadLine.TrimEnd)
            GrafikOptionen.Farbe_Linie_KraftstKosten = System.Drawing.ColorTranslator.FromHtml(myStreamReader.ReadLine.TrimEnd)
            GrafikOptionen.Farbe_Saeule_Service = System.Drawing.ColorTranslator.FromHtml(myStreamReader.ReadLine.TrimEnd)
            GrafikOptionen.Farbe_Saeule_FixeKosten = System.Drawing.ColorTranslator.FromHtml(myStreamReader.ReadLine.TrimEnd)
            GrafikOptionen.Farbe_Saeule_Sonstiges = System.Drawing.ColorTranslator.FromHtml(myStreamReader.ReadLine.TrimEnd)
            GrafikOptionen.Check_WerteAnzeigen = CBool(myStreamReader.ReadLine.TrimEnd)

            myStreamReader.Close()

        Catch ex As FileNotFoundException

            ' Fallback colors used when the file does not exist yet. They are written to disk only
            ' when Write_GrafikOptionen is called.
            GrafikOptionen.Farbe_Hintergrund = Color.White
            GrafikOptionen.Farbe_Saeule_KraftstVerbr = Color.Gray
            GrafikOptionen.Farbe_Linie_Mittelwert = Color.Red
            GrafikOptionen.Farbe_Linie_KraftstKosten = Color.Black
            GrafikOptionen.Farbe_Saeule_Service = Color.Green
            GrafikOptionen.Farbe_Saeule_FixeKosten = Color.Blue
            GrafikOptionen.Farbe_Saeule_Sonstiges = Color.Yellow
            GrafikOptionen.Check_WerteAnzeigen = True

        End Try

    End Sub

    Public Sub Write_GrafikOptionen()

        Dim Dateipfad As String = "Source\GrafikOptionen.km"
        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        'Variableninhalte eintragen
        myStreamWriter.WriteLine(System.Drawing.ColorTranslator.ToHtml(GrafikOptionen.Farbe_Hintergrund))
        myStreamWriter.WriteLine(System.Drawing.ColorTranslator.ToHtml(GrafikOptionen.Farbe_Saeule_KraftstVerbr))
        myStreamWriter.WriteLine(System.Drawing.ColorTranslator.ToHtml(GrafikOptionen.Farbe_Linie_Mittelwert))
        myStreamWriter.WriteLine(System.Drawing.ColorTranslator.ToHtml(GrafikOptionen.Farbe_Linie_KraftstKosten))
        myStreamWriter.WriteLine(System.Drawing.ColorTranslator.ToHtml(GrafikOptionen.Farbe_Saeule_Service))
        myStreamWriter.WriteLine(System.Drawing.ColorTranslator.ToHtml(GrafikOptionen.Farbe_Saeule_FixeKosten))
        myStreamWriter.WriteLine(System.Drawing.ColorTranslator.ToHtml(GrafikOptionen.Farbe_Saeule_Sonstiges))
        myStreamWriter.WriteLine(CStr(GrafikOptionen.Check_WerteAnzeigen))

        myStreamWriter.Close()

    End Sub

    Public Sub Read_Waehrungen()

        Dim Dateipfad As String = "Source\Waehrungen.km"
        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.OpenOrCreate, FileAccess.Read)
        Dim myBinaryReader As New BinaryReader(myFileStream)

        'EUR als "Standard"-Währungen anlegen, für den Fall der Fälle
        ReDim Waehrung(0)
        Waehrung(0).Name = "EUR"
        Waehrung(0).Faktor = 1
        Waehrung(0).Datum = Today

        Dim i As Integer

        Try

            i = 1
            'Währungen einlesen bis zum Ende der Datei
            While Not (myBinaryReader.PeekChar = -1)

                'Platz schaffen
                ReDim Preserve Waehrung(i)

                'Inhalt eintragen
                Waehrung(i).Name = myBinaryReader.ReadString
                ' Factor and date are stored as text made by CStr, so parsing them back depends on
                ' the same culture being active.
                Waehrung(i).Faktor = CSng(myBinaryReader.ReadString)
                Waehrung(i).Datum = CDate(myBinaryReader.ReadString)

                i = i + 1

            End While

        Catch ex As EndOfStreamException

        Finally

            myBinaryReader.Close()

        End Try

    End Sub

    Public Sub Write_Waehrungen()

        Dim i As Integer

        Dim Dateipfad As String = "Source\Waehrungen.km"
        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myBinaryWriter As New BinaryWriter(myFileStream)

        'Währungen eintragen, falls vorhanden
        If UBound(Waehrung) > 0 Then
            For i = 1 To UBound(Waehrung)

                myBinaryWriter.Write(Waehrung(i).Name)
                myBinaryWriter.Write(CStr(Waehrung(i).Faktor))
                ' Only the date part is stored, so any time of day is dropped.
                myBinaryWriter.Write(CStr(Waehrung(i).Datum.Date))

            Next
        End If

        myBinaryWriter.Close()

    End Sub

    Public Sub Read_FzgListe()

        Dim i As Integer 'Für Fahrzeugindex
        Dim b As Integer 'Fürs Lesen der Fahrzeugallgemeindaten
        Dim LeseWert As String 'Zum Lesen von Kraftstoff, Name, KmStand,Baujahr & ID
        Dim Dateipfad As String = "Source\Fahrzeuge.km"

        ' Records of five lines (name, fuel, mileage, year built, ID) are read until a line
        ' holding only "#". Because the first line of a record is also the terminator test, a
        ' vehicle named "#" would end the list.
        Try

            'Datei + Stream öffnen
            Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
            Dim myStreamReader As New StreamReader(myFileStream)

            ' The array grows by one element per record. A file holding only "#" leaves Fahrzeuge
            ' unchanged, which is Nothing on the first load.
            i = 0

            'Daten einlesen bis '#' erscheint
            Do
                LeseWert = myStreamReader.ReadLine

                If LeseWert = "#" Then
                    Exit Do
                End If

                'Platz schaffen
                ReDim Preserve Fahrzeuge(i)

                'Inhalt eintragen
                Fahrzeuge(i).Name = LeseWert
                Fahrzeuge(i).Kraftstoff = myStreamReader.ReadLine
                Fahrzeuge(i).KmStand = CInt(myStreamReader.ReadLine)
                Fahrzeuge(i).Baujahr = CInt(myStreamReader.ReadLine)
                Fahrzeuge(i).ID = CInt(myStreamReader.ReadLine)

                i = i + 1

            Loop

            myStreamReader.Close()

        Catch ex As FileNotFoundException

            ' With no vehicle file there are no vehicles, so the default vehicle ID is reset to
            ' -1. This must run after Read_Optionen, or that call would overwrite the reset.
            Fahrzeuge = Nothing
            Optionen.DefFzgID = -1

        End Try

    End Sub

    Public Sub Write_FzgListe()

        Dim i As Integer

        ' The "#" terminator is written even when Fahrzeuge is Nothing, so Read_FzgListe finds an
        ' end marker in an empty list.
        Dim Dateipfad As String = "Source\Fahrzeuge.km"
        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        If Not (IsNothing(Fahrzeuge)) Then

            'Infos eintragen, fall welche vorhanden
            For i = 0 To UBound(Fahrzeuge)
                myStreamWriter.WriteLine(Fahrzeuge(i).Name)
                myStreamWriter.WriteLine(Fahrzeuge(i).Kraftstoff)
                myStreamWriter.WriteLine(CStr(Fahrzeuge(i).KmStand))
                myStreamWriter.WriteLine(CStr(Fahrzeuge(i).Baujahr))
                myStreamWriter.WriteLine(CStr(Fahrzeuge(i).ID))
            Next

        End If

        'Stop - Zeichen
        myStreamWriter.WriteLine("#")

        myStreamWriter.Close()

    End Sub

    Public Sub Read_Kosten() 'Liest die Kosten des momentanen monats/jahres

        ' A fresh table on every call. Columns.Add(name) creates String columns, so the date and
        ' amount are held as text, and the date is formatted from the CDate result.
        TabelleKosten = New DataTable("Kosten")
        TabelleKosten.Columns.Add("Kostenart")
        TabelleKosten.Columns.Add("Datum")
        TabelleKosten.Columns.Add("Bemerkungen_1")
        TabelleKosten.Columns.Add("Bemerkungen_2")
        TabelleKosten.Columns.Add("Betrag")
        TabelleKosten.Columns.Add("Waehrung")

        If Optionen.DefFzgID > -1 Then

            Dim i As Integer
            ' One file per vehicle and month, with the month not zero-padded. For example, ID 3 in
            ' month 7 gives "Source\Costs\3_Kosten_<year>_7.km".
            Dim Dateipfad As String = "Source\Costs\" & CStr(Optionen.DefFzgID) & "_Kosten_" & CStr(Datum.Year) & "_" & CStr(Datum.Month) & ".km"

            Try

                'Datei + Stream öffnen
                Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
                Dim myStreamReader As New StreamReader(myFileStream)

                Dim Zeile As DataRow

                ' Record layout: "$", cost type, date, first remark line, any further remark
                ' lines, "#", second remark, amount, currency. When a line is not "$", the ElseIf
                ' reads one more line. At end of file ReadLine returns Nothing, which VB compares
                ' equal to "", so the loop exits.
                Do
                    If myStreamReader.ReadLine = "$" Then

                        Zeile = TabelleKosten.NewRow

                        Zeile(0) = myStreamReader.ReadLine
                        Zeile(1) = CDate(myStreamReader.ReadLine)
                        Zeile(2) = myStreamReader.ReadLine
                        Dim Werte_1 As String = myStreamReader.ReadLine
                        ' Extra remark lines are joined to the first with "; ". For example, lines
                        ' "A", "B", "#" give "A; B". Write_Kosten writes the joined text back as a
                        ' single line, so it is not split again.
                        Do Until Werte_1 = "#"
                            Zeile(2) = Zeile(2) & "; " & Werte_1
                            Werte_1 = myStreamReader.ReadLine
                        Loop
                        Zeile(3) = myStreamReader.ReadLine
                        ' The amount is normalised to two decimals in the current culture. For
                        ' example, "12,5" becomes "12,50" under a German culture.
                        Zeile(4) = Format((CSng(myStreamReader.ReadLine)), "0.00")
                        Zeile(5) = myStreamReader.ReadLine

                        TabelleKosten.Rows.Add(Zeile)

                    ElseIf myStreamReader.ReadLine = "" Then
                        Exit Do
                    End If

                Loop

                'Stream + Datei schließen
                myStreamReader.Close()

            Catch ex As System.IO.FileNotFoundException

            End Try   'Datei nicht vorhanden

        End If

    End Sub

    Public Sub Write_Kosten()

        ' Without a selected vehicle nothing is written, so an existing month file stays as it is.
        If Optionen.DefFzgID > -1 Then

            Dim i As Integer
            Dim Dateipfad As String = "Source\Costs\" & CStr(Optionen.DefFzgID) & "_Kosten_" & CStr(Datum.Year) & "_" & CStr(Datum.Month) & ".km"
            'Datei + Stream öffnen
            Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
            Dim myStreamWriter As New StreamWriter(myFileStream)

            'Info in Datei schreiben
            For i = 0 To TabelleKosten.Rows.Count - 1
                myStreamWriter.WriteLine("$")
                ' TrimEnd removes trailing whitespace from each field before it is written.
                myStreamWriter.WriteLine(CStr(TabelleKosten.Rows(i).Item(0)).TrimEnd) 'Kostenart
                myStreamWriter.WriteLine(CStr(TabelleKosten.Rows(i).Item(1)).TrimEnd) 'Datum
                myStreamWriter.WriteLine(CStr(TabelleKosten.Rows(i).Item(2)).TrimEnd) 'Bemerkungen_1
                ' This "#" closes the remark block that the Do Until loop in the readers scans.
                ' The combined first remark is always written as one line before it.
                myStreamWriter.WriteLine("#")
                If TabelleKosten.Rows(i).Item(3) <> "#" Then
                    myStreamWriter.WriteLine(CStr(TabelleKosten.Rows(i).Item(3)).TrimEnd) 'Bemerkungen_2
                Else
                    myStreamWriter.WriteLine("#")
                End If
                myStreamWriter.WriteLine(CStr(TabelleKosten.Rows(i).Item(4)).TrimEnd) 'Betrag
                myStreamWriter.WriteLine(CStr(TabelleKosten.Rows(i).Item(5)).TrimEnd) 'Währung
            Next

            'Stream + Datei schließen
            myStreamWriter.Close()

        End If

    End Sub

    ''' <summary>
    ''' Same parser as Read_Kosten, but it uses the caller's path and table, and the table is
    ''' replaced through ByRef. DateiVorhanden is set only when a vehicle is selected. With DefFzgID
    ''' -1 it keeps the value the caller passed in.
    ''' </summary>
    Public Sub Read_TempKosten(ByRef TempTabelle As DataTable, ByVal Pfad As String, ByRef DateiVorhanden As Boolean) 'Liest die Kosten des momentanen monats/jahres

        TempTabelle = New DataTable("Kosten")
        TempTabelle.Columns.Add("Kostenart")
        TempTabelle.Columns.Add("Datum")
        TempTabelle.Columns.Add("Bemerkungen_1")
        TempTabelle.Columns.Add("Bemerkungen_2")
        TempTabelle.Columns.Add("Betrag")
        TempTabelle.Columns.Add("Waehrung")

        If Optionen.DefFzgID > -1 Then

            Dim i As Integer

            Try

                'Datei + Stream öffnen
                Dim myFileStream As New FileStream(Pfad, FileMode.Open, FileAccess.Read)
                Dim myStreamReader As New StreamReader(myFileStream)

                ' Opening succeeded, but the flag is withdrawn below if the file holds no "$"
                ' record.
                DateiVorhanden = True

                Dim Zeile As DataRow

                Do
                    If myStreamReader.ReadLine = "$" Then

                        Zeile = TempTabelle.NewRow

                        Zeile(0) = myStreamReader.ReadLine
                        Zeile(1) = CDate(myStreamReader.ReadLine)
                        Zeile(2) = myStreamReader.ReadLine
                        Dim Werte_1 As String = myStreamReader.ReadLine
                        Do Until Werte_1 = "#"
                            Zeile(2) = Zeile(2) & "; " & Werte_1
                            Werte_1 = myStreamReader.ReadLine
                        Loop
                        Zeile(3) = myStreamReader.ReadLine
                        Zeile(4) = Format((CSng(myStreamReader.ReadLine)), "0.00")
                        Zeile(5) = myStreamReader.ReadLine

                        TempTabelle.Rows.Add(Zeile)

                    ElseIf myStreamReader.ReadLine = "" Then

                        ' A file that exists but yields no rows is reported as absent, the same as
                        ' a missing file.
                        If TempTabelle.Rows.Count = 0 Then
                            DateiVorhanden = False
                        End If

                        Exit Do

                    End If
                Loop

                'Stream + Datei schließen
                myStreamReader.Close()

            Catch ex As System.IO.FileNotFoundException
                DateiVorhanden = False
            End Try   'Datei nicht vorhanden

        End If

    End Sub

    Public Sub Read_JahresUebersGesamt()

        Dim i, Zaehler As Integer

        'Monatssummen nullen
        For i = 0 To 11
            JahresUebersicht(i).SummeTanken = 0
            JahresUebersicht(i).SummeService = 0
            JahresUebersicht(i).SummeFixKosten = 0
            JahresUebersicht(i).SummeSonstiges = 0
        Next

        If Optionen.DefFzgID > -1 Then

            ' One file per vehicle and year, for example "Source\Costs\3_JahresUebers_<year>.km",
            ' holding twelve blocks of four sums.
            Dim Dateipfad As String = "Source\Costs\" & CStr(Optionen.DefFzgID) & "_JahresUebers_" & CStr(Datum.Year) & ".km"

            Try
                'Datei + Stream öffnen
                Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
                Dim myStreamReader As New StreamReader(myFileStream)

                Dim Lesewert As String

                For i = 0 To 11
                    Lesewert = myStreamReader.ReadLine

                    ' An empty line, or the end of file (Nothing compares equal to ""), at the
                    ' start of a block stops reading. Months already read keep their values and
                    ' the rest stay zero. The empty file left by Write_JahresUebersGesamt is
                    ' handled this way.
                    If Lesewert = "" Then
                        myStreamReader.Close()
                        Exit Sub
                    End If

                    JahresUebersicht(i).SummeTanken = CSng(Lesewert)
                    Lesewert = myStreamReader.ReadLine

                    JahresUebersicht(i).SummeService = CSng(Lesewert)
                    Lesewert = myStreamReader.ReadLine

                    JahresUebersicht(i).SummeFixKosten = CSng(Lesewert)
                    Lesewert = myStreamReader.ReadLine

                    JahresUebersicht(i).SummeSonstiges = CSng(Lesewert)

                Next

                'Stream + Datei schließen
                myStreamReader.Close()

            Catch ex As System.IO.FileNotFoundException
            End Try   'Datei nicht vorhanden

        End If

    End Sub

    Public Sub Write_JahresUebersGesamt()

        Dim i As Integer
        ' Unlike the reader, this does not check DefFzgID, so the file name uses whatever ID is
        ' currently set.
        Dim Dateipfad As String = "Source\Costs\" & CStr(Optionen.DefFzgID) & "_JahresUebers_" & CStr(Datum.Year) & ".km"

        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        'Info in Datei schreiben
        Dim Summe As Single

        ' Adds all 48 values. For example, fuel 50 in one month and service 120 in another gives
        ' 170, and the file is written in full.
        For i = 0 To 11
            Summe = Summe + JahresUebersicht(i).SummeTanken + JahresUebersicht(i).SummeService + _
                JahresUebersicht(i).SummeFixKosten + JahresUebersicht(i).SummeSonstiges
        Next

        ' With a total of zero the file, already truncated by FileMode.Create, is closed empty.
        ' This leaves it for Del_LeereDateien to remove.
        If Summe = 0 Then

            myStreamWriter.Close()

        Else

            For i = 0 To 11
                myStreamWriter.WriteLine(CStr(JahresUebersicht(i).SummeTanken))
                myStreamWriter.WriteLine(CStr(JahresUebersicht(i).SummeService))
                myStreamWriter.WriteLine(CStr(JahresUebersicht(i).SummeFixKosten))
                myStreamWriter.WriteLine(CStr(JahresUebersicht(i).SummeSonstiges))
            Next

            'Stream + Datei schließen
            myStreamWriter.Close()

        End If

    End Sub

    Public Sub Read_JahresVerbrauch()

        'Bereiche löschen
        Dim i As Integer
        ' Setting the array fields to Nothing is what the IsNothing test below relies on to
        ' recognise a month's first record.
        For i = 0 To 11
            JahrVerbr(i).Datum = Nothing
            JahrVerbr(i).KmStand = Nothing
            JahrVerbr(i).Liter = Nothing
            JahrVerbr(i).Kosten = Nothing
        Next

        If Optionen.DefFzgID > -1 Then

            ' One file per vehicle and year, for example
            ' "Source\Costs\3_JahresVerbrauch_<year>.km".
            Dim Dateipfad As String = "Source\Costs\" & CStr(Optionen.DefFzgID) & "_JahresVerbrauch_" & CStr(Datum.Year) & ".km"
            Try

                'Datei + Stream öffnen
                Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
                Dim myStreamReader As New StreamReader(myFileStream)

                Dim BereichAnzahl As Integer
                Dim Zaehler As Integer

                Dim Lesewert As String
                Zaehler = 0

                ' Layout: for each of twelve sections, zero or more four-line records (date,
                ' mileage, liters, cost) followed by "$". For example, two records in the first
                ' section give eight lines, then "$", and Zaehler moves from 0 to 1.
                Do

                    Lesewert = myStreamReader.ReadLine

                    ' A blank line, or the end of file (ReadLine returns Nothing, equal to ""),
                    ' returns early. Sections already read keep their data, which is how an empty
                    ' file leaves all months cleared.
                    If Lesewert = "" Then
                        myStreamReader.Close()
                        Exit Sub
                    End If

                    If Lesewert = "$" Then

                        ' The twelfth "$" closes the last section, and reading stops there.
                        If Zaehler = 11 Then
                            Exit Do
                        Else
                            Zaehler = Zaehler + 1
                        End If
                    Else

                        ' A month's first record allocates one-element arrays. Later records grow
                        ' all four arrays together, so they always have the same length.
                        If IsNothing(JahrVerbr(Zaehler).Datum) Then

                            ReDim JahrVerbr(Zaehler).Datum(0)
                            ReDim JahrVerbr(Zaehler).KmStand(0)
                            ReDim JahrVerbr(Zaehler).Liter(0)
                            ReDim JahrVerbr(Zaehler).Kosten(0)

                            JahrVerbr(Zaehler).Datum(0) = CDate(Lesewert)
                            JahrVerbr(Zaehler).KmStand(0) = CInt(myStreamReader.ReadLine)
                            JahrVerbr(Zaehler).Liter(0) = CSng(myStreamReader.ReadLine)
                            JahrVerbr(Zaehler).Kosten(0) = CSng(myStreamReader.ReadLine)

                        Else

                            ' For example, if UBound is 1 (two records), BereichAnzahl becomes 2,
                            ' each array grows to three elements, and the new record goes to index
                            ' 2.
                            BereichAnzahl = UBound(JahrVerbr(Zaehler).Datum) + 1

                            ReDim Preserve JahrVerbr(Zaehler).Datum(BereichAnzahl)
                            ReDim Preserve JahrVerbr(Zaehler).KmStand(BereichAnzahl)
                            ReDim Preserve JahrVerbr(Zaehler).Liter(BereichAnzahl)
                            ReDim Preserve JahrVerbr(Zaehler).Kosten(BereichAnzahl)

                            JahrVerbr(Zaehler).Datum(BereichAnzahl) = CDate(Lesewert)
                            JahrVerbr(Zaehler).KmStand(BereichAnzahl) = CInt(myStreamReader.ReadLine)
                            JahrVerbr(Zaehler).Liter(BereichAnzahl) = CSng(myStreamReader.ReadLine)
                            JahrVerbr(Zaehler).Kosten(BereichAnzahl) = CSng(myStreamReader.ReadLine)

                        End If

                    End If

                Loop

                'Stream + Datei schließen
                myStreamReader.Close()

            Catch ex As System.IO.FileNotFoundException
            End Try   'Datei nicht vorhanden

        End If

    End Sub

    Public Sub Write_Jahresverbrauch()

        Dim i, a, b As Integer
        Dim Leer As Boolean = True
        ' Like Write_JahresUebersGesamt, this has no DefFzgID check, so the current ID is used in
        ' the file name as it is.
        Dim Dateipfad As String = "Source\Costs\" & CStr(Optionen.DefFzgID) & "_JahresVerbrauch_" & CStr(Datum.Year) & ".km"

        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        ' The scan stops at the first month that has data. One filled month is enough to write the
        ' whole file.
        For i = 0 To 11
            If Not (IsNothing(JahrVerbr(i).Datum)) Then
                Leer = False
                Exit For
            End If
        Next

        If Leer Then

            ' With no data in any month, the file just created by FileMode.Create is closed empty.
            myStreamWriter.Close()

        Else

            'Info in Datei schreiben
            For i = 0 To 11
                If Not (IsNothing(JahrVerbr(i).Datum)) Then
                    For b = 0 To UBound(JahrVerbr(i).Datum)
                        myStreamWriter.WriteLine(CStr(JahrVerbr(i).Datum(b)))
                        myStreamWriter.WriteLine(CStr(JahrVerbr(i).KmStand(b)))
                        myStreamWriter.WriteLine(CStr(JahrVerbr(i).Liter(b)))
                        myStreamWriter.WriteLine(CStr(JahrVerbr(i).Kosten(b)))
                    Next
                End If

                ' "$" is written after every month, including empty ones, so a section's position
                ' in the file gives its month index. Exactly twelve markers are written, matching
                ' the reader's stop at the twelfth.
                myStreamWriter.WriteLine("$")
            Next

            'Stream + Datei schließen
            myStreamWriter.Close()

        End If

    End Sub

    Public Sub Read_Bemerkungen() 'Liest die Bemerkungen

        ' i counts "#" lines: lines before the first go to Service, before the second to
        ' FixeKosten, and before the third to Sonstiges. The third "#" ends reading.
        Dim i As Integer

        Dim Dateipfad As String = "Source\Bemerkungen.km"
        Try

            'Datei + Stream öffnen
            Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
            Dim myStreamReader As New StreamReader(myFileStream)

            Dim Zeile As String

            i = 0

            ' Lists are appended to and not cleared first, so entries already in Bemerkungen stay
            ' in front of those from the file. A blank line is stored as a remark.
            Do

                Zeile = myStreamReader.ReadLine

                If Zeile = "#" Then
                    i = i + 1
                    If i = 3 Then
                        Exit Do
                    End If
                Else
                    Select Case i

                        Case 0

                            ' A Nothing list gets a one-element array. Otherwise the list grows by
                            ' one and the line goes into the new last slot.
                            If Not (IsNothing(Bemerkungen.Service)) Then

                                'Speicherplatz schaffen
                                ReDim Preserve Bemerkungen.Service(UBound(Bemerkungen.Service) + 1)

                                'Bemerkung eintragen
                                Bemerkungen.Service(UBound(Bemerkungen.Service)) = Zeile

                            Else

                                'Speicherplatz schaffen
                                ReDim Bemerkungen.Service(0)

                                'Bemerkung eintragen
                                Bemerkungen.Service(0) = Zeile

                            End If

                        Case 1

                            If Not (IsNothing(Bemerkungen.FixeKosten)) Then

                                'Speicherplatz schaffen
                                ReDim Preserve Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten) + 1)

                                'Bemerkung eintragen
                                Bemerkungen.FixeKosten(UBound(Bemerkungen.FixeKosten)) = Zeile

                            Else

                                'Speicherplatz schaffen
                                ReDim Bemerkungen.FixeKosten(0)

                                'Bemerkung eintragen
                                Bemerkungen.FixeKosten(0) = Zeile

                            End If

                        Case 2

                            If Not (IsNothing(Bemerkungen.Sonstiges)) Then

                                'Speicherplatz schaffen
                                ReDim Preserve Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges) + 1)

                                'Bemerkung eintragen
                                Bemerkungen.Sonstiges(UBound(Bemerkungen.Sonstiges)) = Zeile

                            Else

                                'Speicherplatz schaffen
                                ReDim Bemerkungen.Sonstiges(0)

                                'Bemerkung eintragen
                                Bemerkungen.Sonstiges(0) = Zeile

                            End If

                        Case Else

                            Exit Do

                    End Select
                End If

            Loop

            'Stream + Datei schließen
            myStreamReader.Close()

        Catch ex As System.IO.FileNotFoundException
        End Try   'Datei nicht vorhanden

    End Sub

    Public Sub Write_Bemerkungen() 'Schreibt die Bemerkungen

        Dim i As Integer

        ' Each of the three blocks gets its "#" even when empty, so the reader's counter stays
        ' aligned. For example, two service remarks and nothing else give "a", "b", "#", "#", "#".
        Dim Dateipfad As String = "Source\Bemerkungen.km"

        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        'Bemerkungen eintragen, für "Service"
        If Not (IsNothing(Bemerkungen.Service)) Then
            For i = 0 To UBound(Bemerkungen.Service)
                myStreamWriter.WriteLine(Bemerkungen.Service(i))
            Next
        End If

        'Stop-Zeichen
        myStreamWriter.WriteLine("#")

        'Bemerkungen eintragen, für "Fixe Kosten"
        If Not (IsNothing(Bemerkungen.FixeKosten)) Then
            For i = 0 To UBound(Bemerkungen.FixeKosten)
                myStreamWriter.WriteLine(Bemerkungen.FixeKosten(i))
            Next
        End If

        'Stop-Zeichen
        myStreamWriter.WriteLine("#")

        'Bemerkungen eintragen, für "Sonstiges"
        If Not (IsNothing(Bemerkungen.Sonstiges)) Then
            For i = 0 To UBound(Bemerkungen.Sonstiges)
                myStreamWriter.WriteLine(Bemerkungen.Sonstiges(i))
            Next
        End If

        'Stop-Zeichen
        myStreamWriter.WriteLine("#")

        'Stream + Datei schließen
        myStreamWriter.Close()


    End Sub

    Public Sub Read_Fahrtenbuch()

        Dim i As Integer

        ' A fresh table with eight String columns. The column order matches the eight lines of
        ' each stored trip.
        TabelleFahrtenbuch = New DataTable("Fahrtenbuch")
        TabelleFahrtenbuch.Columns.Add("Start")
        TabelleFahrtenbuch.Columns.Add("Ende")
        TabelleFahrtenbuch.Columns.Add("km-Start")
        TabelleFahrtenbuch.Columns.Add("km-Ende")
        TabelleFahrtenbuch.Columns.Add("km-gefahren")
        TabelleFahrtenbuch.Columns.Add("Reiseziel")
        TabelleFahrtenbuch.Columns.Add("Reisezweck")
        TabelleFahrtenbuch.Columns.Add("Besuchte Personen")

        ' One file per vehicle and month, for example
        ' "Source\DriverLog\3_Fahrtenbuch_<year>_7.km". There is no DefFzgID check, so an ID of -1
        ' builds a "-1_" file name.
        Dim Dateipfad As String = "Source\DriverLog\" & CStr(Optionen.DefFzgID) & "_Fahrtenbuch_" & CStr(Datum.Year) _
            & "_" & CStr(Datum.Month) & ".km"

        Try

            'Datei + Stream öffnen
            Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
            Dim myStreamReader As New StreamReader(myFileStream)

            Dim Zeile As DataRow
            Dim Lesewert As String
            Dim Zaehler As Integer = 0

            ' Trips of eight lines are read until a "#" line. Since the first line of each trip is
            ' also the terminator test, a start value of exactly "#" would end the list.
            Do

                Lesewert = myStreamReader.ReadLine

                If Lesewert = "#" Then

                    Exit Do

                Else

                    Zeile = TabelleFahrtenbuch.NewRow
                    Zeile(0) = Lesewert
                    Zeile(1) = myStreamReader.ReadLine
                    Zeile(2) = myStreamReader.ReadLine
                    Zeile(3) = myStreamReader.ReadLine
                    Zeile(4) = myStreamReader.ReadLine
                    Zeile(5) = myStreamReader.ReadLine
                    Zeile(6) = myStreamReader.ReadLine
                    Zeile(7) = myStreamReader.ReadLine
                    TabelleFahrtenbuch.Rows.Add(Zeile)
                End If

            Loop

            'Stream + Datei schließen
            myStreamReader.Close()

        Catch ex As FileNotFoundException

        End Try

    End Sub

    Public Sub Write_Fahrtenbuch()

        Dim i As Integer

        ' FileMode.Create replaces the month's logbook. The "#" written below is the only content
        ' when the table is empty, and Del_LeereDateien treats that as an empty file.
        Dim Dateipfad As String = "Source\DriverLog\" & CStr(Optionen.DefFzgID) & "_Fahrtenbuch_" & CStr(Datum.Year) _
            & "_" & CStr(Datum.Month) & ".km"

        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        'Include Daten falls vorhanden
        If TabelleFahrtenbuch.Rows.Count > 0 Then
            For i = 0 To TabelleFahrtenbuch.Rows.Count - 1
                myStreamWriter.WriteLine(CStr(TabelleFahrtenbuch.Rows(i).Item(0)))
                myStreamWriter.WriteLine(CStr(TabelleFahrtenbuch.Rows(i).Item(1)))
                myStreamWriter.WriteLine(CStr(TabelleFahrtenbuch.Rows(i).Item(2)))
                myStreamWriter.WriteLine(CStr(TabelleFahrtenbuch.Rows(i).Item(3)))
                myStreamWriter.WriteLine(CStr(TabelleFahrtenbuch.Rows(i).Item(4)))
                ' These three items go through TextWriter.WriteLine(Object), which writes their
                ' ToString() text. A DBNull cell therefore becomes an empty line.
                myStreamWriter.WriteLine(TabelleFahrtenbuch.Rows(i).Item(5))
                myStreamWriter.WriteLine(TabelleFahrtenbuch.Rows(i).Item(6))
                myStreamWriter.WriteLine(TabelleFahrtenbuch.Rows(i).Item(7))
            Next

        End If

        'STOP-Zeichen
        myStreamWriter.WriteLine("#")

        'Stream + Datei schließen
        myStreamWriter.Close()

    End Sub

    Public Sub Read_HinwZeitGest()

        ' ReDim allocates two flags set to False. That is the state kept when the file is missing.
        ReDim HinwZeitGest(1)

        Dim Dateipfad As String = "Source\HinwZeitGest.km"
        Try

            'Datei + Stream öffnen
            Dim myFileStream As New FileStream(Dateipfad, FileMode.Open, FileAccess.Read)
            Dim myStreamReader As New StreamReader(myFileStream)

            'Inhalte einlesen
            HinwZeitGest(0) = CBool(myStreamReader.ReadLine)
            HinwZeitGest(1) = CBool(myStreamReader.ReadLine)

            'Stream + Datei schließen
            myStreamReader.Close()

        Catch ex As FileNotFoundException

            HinwZeitGest(0) = False
            HinwZeitGest(1) = False

        End Try

        'Falls es noch nicht Mai ist, wird auf keinen Fall angezeigt
        If Today.Month() < 5 Then
            HinwZeitGest(0) = False
            HinwZeitGest(1) = False
        End If

    End Sub

    Public Sub Write_HinwZeitGest()

        ' Writes the two flags as "True" or "False" lines for CBool in the reader.
        ' Read_HinwZeitGest must have allocated the array before this is called.
        Dim Dateipfad As String = "Source\HinwZeitGest.km"

        'Datei + Stream öffnen
        Dim myFileStream As New FileStream(Dateipfad, FileMode.Create, FileAccess.Write)
        Dim myStreamWriter As New StreamWriter(myFileStream)

        'Daten schreiben
        myStreamWriter.WriteLine(HinwZeitGest(0))
        myStreamWriter.WriteLine(HinwZeitGest(1))

        'Stream + Datei schließen
        myStreamWriter.Close()

    End Sub

    Public Sub Establish_Kostenarten() 'Einführen der verwendeten Kostenarten

        'Viele verschiedene Orte, deshalb hier einführen
        'Reihenfolge: 0 = Tanken; 1 = Service; 2 = Fixe Kosten; 3 = "Sonstiges"

        ReDim Kostenarten_De(3)
        ' Index order matches the fields of Uebers (SummeTanken, SummeService, SummeFixKosten,
        ' SummeSonstiges), and German and English names share the same index.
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

    Public Sub Del_AlteDaten(ByVal OrdnerName As String)

        'Kostendateien deren Fzg gelöscht wurde löschen
        If Not (IsNothing(LoeschenFzgID)) Then

            ' VB's Dir keeps one enumeration state: the first call sets the pattern and each later
            ' Dir() returns the next match, or "" when none is left. Any other Dir call in between
            ' would restart it.
            Dim DateiBezeichnung As String
            DateiBezeichnung = Dir("Source\" & OrdnerName & "\*.km", FileAttribute.Normal)

            If DateiBezeichnung = "" Then
                Exit Sub
            End If

            Dim i As Integer
            Dim x As Integer

            'Erste Datei
            'Extrahieren der FahrzeugID
            Dim FzgID As String = ""
            ' The vehicle ID is the text before the first "_". For example,
            ' "12_Kosten_<year>_3.km" gives "12".
            i = 1
            Do
                If Mid(DateiBezeichnung, i, 1) = "_" Then
                    Exit Do
                Else
                    FzgID = FzgID & Mid(DateiBezeichnung, i, 1)
                End If
                i = i + 1
            Loop

            For x = 0 To (UBound(LoeschenFzgID))
                ' The parsed text is converted with CDbl and compared with every deleted ID. Any
                ' match deletes the file through Kill.
                If CDbl(FzgID) = LoeschenFzgID(x) Then
                    Kill("Source\" & OrdnerName & "\" & DateiBezeichnung)
                End If
            Next

            'Alle weiteren Dateien
            Do

                'Datei - Bezeichnung holen
                DateiBezeichnung = Dir()

                If DateiBezeichnung = "" Then
                    Exit Do
                End If

                'Extrahieren der FahrzeugID
                i = 1
                FzgID = ""
                Do
                    If Mid(DateiBezeichnung, i, 1) = "_" Then
                        Exit Do
                    Else
                        FzgID = FzgID & Mid(DateiBezeichnung, i, 1)
                    End If
                    i = i + 1
                Loop

                'Vergleiche & ggf löschen
                For x = 0 To (UBound(LoeschenFzgID))
                    If CDbl(FzgID) = LoeschenFzgID(x) Then
                        Kill("Source\" & OrdnerName & "\" & DateiBezeichnung)
                    End If
                Next

            Loop

        End If

    End Sub

    ''' <summary>
    ''' Deletes every .km file in the folder whose first line is blank, "#", or missing. This covers
    ''' the zero-byte files left by the cost, yearly overview and consumption writers and the
    ''' logbook holding only "#".
    ''' </summary>
    Public Sub Del_LeereDateien(ByVal Ordner As String)

        Dim DateiBezeichnung As String
        DateiBezeichnung = Dir("Source\" & Ordner & "\*.km", FileAttribute.Normal)

        If DateiBezeichnung = "" Then
            Exit Sub
        End If

        Dim myFileStream As New FileStream("Source\" & Ordner & "\" & DateiBezeichnung, FileMode.Open, FileAccess.Read)
        Dim myStreamReader As New StreamReader(myFileStream)

        Dim Zeile As String

        'Erste Datei
        Zeile = myStreamReader.ReadLine

        Try
            If Zeile = "" Or Zeile = "#" Then
                ' The reader is closed before Kill, because the open handle would keep the file
                ' from being deleted. The second Close in Finally does no harm, since closing
                ' twice is allowed.
                myStreamReader.Close()
                Kill("Source\" & Ordner & "\" & DateiBezeichnung)
            End If
        Catch ex As EndOfStreamException
            myStreamReader.Close()
            Kill("Source\" & Ordner & "\" & DateiBezeichnung)
        Finally
            myStreamReader.Close()
        End Try

        Do

            ' Continues the Dir enumeration started with the pattern above, one file per pass
            ' until "" is returned.
            DateiBezeichnung = Dir()

            If DateiBezeichnung = "" Then
                Exit Do
            End If

            myFileStream = New FileStream("Source\" & Ordner & "\" & DateiBezeichnung, FileMode.Open, FileAccess.Read)
            myStreamReader = New StreamReader(myFileStream)

            Zeile = myStreamReader.ReadLine

            Try
                If Zeile = "" Or Zeile = "#" Then
                    myStreamReader.Close()
                    Kill("Source\" & Ordner & "\" & DateiBezeichnung)
                End If
            Catch ex As EndOfStreamException
                myStreamReader.Close()
                Kill("Source\" & Ordner & "\" & DateiBezeichnung)
            Finally
                myStreamReader.Close()
            End Try

        Loop

    End Sub

End Module
