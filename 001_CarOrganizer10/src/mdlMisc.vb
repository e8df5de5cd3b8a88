Option Explicit On

Imports System.Drawing
Imports System.Drawing.Printing

Module mdlMisc
    'ErmFzgName gibt für eine übergebene Identifizierungsnummer die zugehörige Namenszeichenfolge aus.
    'Es wird vorausgesetzt, dass es keine zwei Fahrzeuge mit derselben ID gibt.
    Friend Function Erm_FzgName(ByVal ident As Integer) As String
        Dim x As Integer

        ' When Fahrzeuge is Nothing or no entry has the ID, the function returns Nothing.
        If IsNothing(Fahrzeuge) = False Then
            For x = 0 To UBound(Fahrzeuge)
                If Fahrzeuge(x).ID = ident Then
                    Erm_FzgName = Fahrzeuge(x).Name
                    Exit Function
                End If
            Next
        End If
    End Function
    'Erm_SelZeile_Grd gibt den Index der gewählten Zeile aus, bei mehreren die höchste, sonst -1.
    Friend Function Erm_SelZeile_Grd(ByVal grid As DataGrid, ByVal table As DataTable) As Integer
        Dim i As Integer

        Erm_SelZeile_Grd = -1
        For i = 0 To table.Rows.Count - 1
            If grid.IsSelected(i) Then Erm_SelZeile_Grd = i
        Next
    End Function
    'Erm_FzgKM gibt für eine übergebene Identifizierungsnummer den zugehörigen Kilometerstand als Zeichenfolge aus.
    'Es wird vorausgesetzt, dass es keine zwei Fahrzeuge mit derselben ID gibt.
    Friend Function Erm_FzgKM(ByVal ident As Integer) As String
        Dim x As Integer

        ' When Fahrzeuge is Nothing or no entry has the ID, the function returns Nothing.
        If IsNothing(Fahrzeuge) = False Then
            For x = 0 To UBound(Fahrzeuge)
                If Fahrzeuge(x).ID = ident Then
                    Erm_FzgKM = CStr(Fahrzeuge(x).KmStand)
                    Exit Function
                End If
            Next
        End If
    End Function


    'Ermittelt die größte Zeilenhöhe innerhalb eines Arrays für verschiedene Spaltenbreiten und Font-Familie und Schriftgröße.
    'Die berechnete Zeilenhöhe berücksichtigt die notwendige Neuzeile eines Wortes, der so den Text in mehrere Zeilen umbricht.
    Friend Function Drucken_ZeilenHoehe_Ermitteln(ByVal SpaltenBreite() As Single, ByVal Daten() As String, ByVal Font As Font, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        ' The starting value is one line, so a row is never lower than a single line, even when
        ' every cell is empty.
        Dim ZeilenHoehe As Single = e.Graphics.MeasureString("XX", Font).Height * 1.2
        Dim i As Integer, z As Integer
        Dim AktStr As String
        Dim UmbruchPos As Integer
        Dim newRow As Integer

        ' SpaltenBreite needs an entry for every index of Daten, because both arrays are read with
        ' the same i.
        For i = 0 To UBound(Daten)
            z = 1
            newRow = 0
            AktStr = ""
            UmbruchPos = 0
            Do While True
                If z = Len(Daten(i)) + 1 Then
                    Exit Do
                Else
                    ' The last space or hyphen is remembered as the preferred break point, and the
                    ' line then ends after that character. The position counts within the current
                    ' line, where the character is about to be appended.
                    If Mid(Daten(i), z, 1) = " " Or Mid(Daten(i), z, 1) = "-" Then UmbruchPos = Len(AktStr) + 1

                    If AktStr = "" Then
                        AktStr = Mid(Daten(i), z, 1)
                    Else
                        AktStr = AktStr & Mid(Daten(i), z, 1)
                    End If

                    ' This must break at the same places as Drucken_Zeile, or the printed text
                    ' grows past the rectangle.
                    If e.Graphics.MeasureString(AktStr, Font).Width >= SpaltenBreite(i) Then
                        If UmbruchPos > 0 Then
                            AktStr = Mid(AktStr, UmbruchPos + 1)
                            UmbruchPos = 0
                        Else
                            ' With no break point, the whole accumulated text counts as a finished
                            ' line and the next line starts empty.
                            AktStr = ""
                        End If
                        newRow = newRow + 1
                    End If
                End If
                z = z + 1
            Loop
            ' Height is font height × lines × 1.2. With a font height of 10 and two wraps, that is
            ' 10 × 3 × 1.2 = 36.
            If e.Graphics.MeasureString("XX", Font).Height * (1 + newRow) * 1.2 > ZeilenHoehe Then ZeilenHoehe = e.Graphics.MeasureString("XX", Font).Height * (1 + newRow) * 1.2
        Next i

        ' CInt rounds the height to whole units.
        Drucken_ZeilenHoehe_Ermitteln = CInt(ZeilenHoehe)
    End Function

    'Druckt eine Zeile ab. Der Text kann abhängig von der durch die Spaltenbreite vorgegebenen Spaltenbreite umbrochen werden. 
    Friend Sub Drucken_Zeile(ByVal X_Start As Single, ByRef Y_Start As Single, ByVal Font As Font, ByVal Daten() As String, ByVal SpaltenBreite() As Single, ByVal Shaded As Boolean, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim aktLeftPos As Single = 0
        Dim b As New System.Drawing.SolidBrush(Color.Gray), WriteBrush As New System.Drawing.SolidBrush(Color.Black)
        Dim penRechteck As New System.Drawing.Pen(Color.Black)
        Dim i As Integer, z As Integer
        Dim AktStr As String
        Dim AktStrNextLine As String
        Dim UmbruchPos As Integer
        Dim newRow As Integer
        Dim ZeilenHoehe As Single
        Dim ZeilenAbstand As Single

        'Aktuelle Zeilenhöhe berechnen.
        ZeilenHoehe = Drucken_ZeilenHoehe_Ermitteln(SpaltenBreite, Daten, Font, sender, e)

        ' The row height is computed first so every cell rectangle in the row gets the same
        ' height.
        For i = 0 To UBound(Daten)
            'Rechtecke zeichnen.
            'Erst die General Background Color des Rechtecks festlegen.
            If Shaded = True Then e.Graphics.FillRectangle(b, X_Start + aktLeftPos, Y_Start, SpaltenBreite(i), ZeilenHoehe)
            'Dann das Rechteck selber zeichnen.
            e.Graphics.DrawRectangle(penRechteck, X_Start + aktLeftPos, Y_Start, SpaltenBreite(i), ZeilenHoehe)

            'Text ausdrucken.
            z = 1
            AktStr = ""
            AktStrNextLine = ""
            UmbruchPos = 0
            newRow = 0
            ' This uses the same 1.2 factor as the height calculation, so the wrapped lines stay
            ' inside the rectangle.
            ZeilenAbstand = 1.2

            Do While True
                If z = Len(Daten(i)) + 1 Then
                    ' The last partial line is drawn only once the end of the cell text is
                    ' reached.
                    e.Graphics.DrawString(AktStr, Font, WriteBrush, X_Start + aktLeftPos, Y_Start + (newRow * ZeilenAbstand) * e.Graphics.MeasureString("XX", Font).Height)
                    Exit Do
                Else
                    If Mid(Daten(i), z, 1) = " " Or Mid(Daten(i), z, 1) = "-" Then UmbruchPos = Len(AktStr) + 1

                    If AktStr = "" Then
                        AktStr = Mid(Daten(i), z, 1)
                    Else
                        AktStr = AktStr & Mid(Daten(i), z, 1)
                    End If

                    If e.Graphics.MeasureString(AktStr, Font).Width >= SpaltenBreite(i) Then
                        If UmbruchPos > 0 Then
                            ' The break character stays at the end of the printed line.
                            AktStrNextLine = Mid(AktStr, 1, UmbruchPos)
                            AktStr = Mid(AktStr, UmbruchPos + 1)
                            UmbruchPos = 0
                        Else
                            AktStrNextLine = AktStr
                            AktStr = ""
                        End If
                        e.Graphics.DrawString(AktStrNextLine, Font, WriteBrush, X_Start + aktLeftPos, Y_Start + (newRow * ZeilenAbstand) * e.Graphics.MeasureString("XX", Font).Height)
                        newRow = newRow + 1
                    End If
                End If
                z = z + 1
            Loop
            aktLeftPos = aktLeftPos + SpaltenBreite(i)
        Next i

        ' Y_Start is ByRef. Moving it down by the row height lets the caller print the next row
        ' directly below.
        Y_Start = Y_Start + ZeilenHoehe
        b.Dispose() : WriteBrush.Dispose() : penRechteck.Dispose()
    End Sub


    ''' <summary>
    ''' Adds Wert, converted with the rate of the currency WaehrWert, to Ergebnis. An unknown
    ''' currency or a rate of 0 sets Ergebnis to -1 and discards the running total.
    ''' </summary>
    Friend Sub Berechne_Summe(ByRef Ergebnis As Single, ByVal Wert As Single, ByVal WaehrWert As String)
        Dim Faktor As Single = 0
        Dim z As Integer

        For z = 0 To UBound(Waehrung)
            If Waehrung(z).Name = WaehrWert Then
                Faktor = Waehrung(z).Faktor
                Exit For
            End If
        Next

        ' For a Single, comparing with Nothing is the same as comparing with 0.
        If Faktor = Nothing Then
            Ergebnis = -1
        Else
            Ergebnis = Ergebnis + (Wert * Faktor)
        End If

    End Sub

End Module
