' Cleans text box input in place. Each Kontr_ routine walks the string, keeps the characters it
' allows, deletes the rest and lowers the caller's caret index by one per deletion. The variants
' allow digits plus one decimal separator, digits only (cut to 4 or 7 characters), or digits plus
' one colon. Format_TextBox_Uhrzeit then turns colon-separated digits into a two-digit HH:MM
' string.
Option Explicit On

Imports System.Globalization

Module mdlKontrollFunktionen
    ''' <summary>
    ''' Keeps the first decimal separator and removes later ones. For example, "1,2,3" under a comma
    ''' culture becomes "1,23" and SelIndex drops by 1. A minus sign is removed like any other
    ''' non-digit.
    ''' </summary>
    Friend Sub Kontr_TextBox_Zahl(ByRef Eingabe As String, ByRef SelIndex As Integer)
        Dim z1 As Integer
        Dim aktZeichen As String
        Dim Komma As Boolean
        Dim Bereich As NumberFormatInfo = NumberFormatInfo.CurrentInfo

        If Eingabe <> "" Then
            z1 = 0
            Komma = False
            ' z1 advances only past a kept character. After a Remove, the next character slides
            ' into position z1 and is tested without being skipped.
            Do While z1 < Eingabe.Length
                aktZeichen = Eingabe.Substring(z1, 1)
                Select Case aktZeichen
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        '-------- Nichts ausführen  --------
                        z1 += 1
                    ' The separator comes from the current culture, for example "," under German
                    ' settings and "." under English ones.
                    Case Bereich.NumberDecimalSeparator
                        '-------- Komma nur einmal verwendbar --------
                        If Komma = False Then
                            z1 += 1
                            Komma = True
                        Else
                            Eingabe = Eingabe.Remove(z1, 1)
                            SelIndex -= 1
                        End If
                    Case Else
                        Eingabe = Eingabe.Remove(z1, 1)
                        SelIndex -= 1
                End Select
            Loop
        End If
    End Sub


    Friend Sub Kontr_TextBox_Jahr(ByRef Eingabe As String, ByRef SelIndex As Integer)
        Dim z1 As Integer
        Dim aktZeichen As String

        If Eingabe <> "" Then
            ' The cut happens before filtering, so "19a95" becomes "19a9" and then "199".
            ' Characters lost to the cut do not lower SelIndex.
            If Eingabe.Length > 4 Then Eingabe = Left(Eingabe, 4)

            z1 = 0
            Do While z1 < Eingabe.Length
                aktZeichen = Eingabe.Substring(z1, 1)
                Select Case aktZeichen
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        '-------- Nichts ausführen  --------
                        z1 += 1
                    Case Else
                        Eingabe = Eingabe.Remove(z1, 1)
                        SelIndex -= 1
                End Select
            Loop
        End If
    End Sub


    Friend Sub Kontr_TextBox_Integer(ByRef Eingabe As String, ByRef SelIndex As Integer)
        Dim z1 As Integer
        Dim aktZeichen As String

        'alles außer Ziffern aus der Eingabe entfernen
        'Die Vorzeichen sind den jeweiligen Tastern der Numerischen Tastatur zugeordnet
        If Eingabe <> "" Then
            ' The same cut applies here at seven characters: "12-3456789" becomes "12-3456" and
            ' then "123456".
            If Eingabe.Length > 7 Then Eingabe = Left(Eingabe, 7)

            z1 = 0
            Do While z1 < Eingabe.Length
                aktZeichen = Eingabe.Substring(z1, 1)
                Select Case aktZeichen
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        z1 = z1 + 1
                    Case Else
                        Eingabe = Eingabe.Remove(z1, 1)
                        SelIndex = SelIndex - 1
                End Select
            Loop
        End If
    End Sub


    Friend Sub Kontr_TextBox_UhrZeit(ByRef Eingabe As String, ByRef SelIndex As Integer)
        Dim z1 As Integer
        Dim aktZeichen As String
        Dim Uhrzeit As Boolean

        'alles außer Ziffern und Doppelpunkten aus der Eingabe entfernen
        'Die Vorzeichen sind den jeweiligen Tastern der Numerischen Tastatur zugeordnet
        If Eingabe <> "" Then
            z1 = 0
            Uhrzeit = False

            Do While z1 < Eingabe.Length
                aktZeichen = Eingabe.Substring(z1, 1)
                Select Case aktZeichen
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        z1 = z1 + 1
                    ' Only the first colon survives, so "12:3:4" becomes "12:34".
                    Case ":"
                        'Doppelpunkt nur einmal verwendbar
                        If Uhrzeit = False Then
                            z1 = z1 + 1
                            Uhrzeit = True
                        Else
                            Eingabe = Eingabe.Remove(z1, 1)
                            SelIndex = SelIndex - 1
                        End If
                    Case Else
                        Eingabe = Eingabe.Remove(z1, 1)
                        SelIndex = SelIndex - 1
                End Select
            Loop
        End If
    End Sub


    ''' <summary>
    ''' Pads or truncates each part to two digits, and a missing part becomes "00". For example,
    ''' "7:5" becomes "07:05" and ":30" becomes "00:30". Without a colon, the first two characters
    ''' are the hours, so "930" gives hours "93", which is reset, yielding "00:00". An empty Text is
    ''' left unchanged.
    ''' </summary>
    Friend Sub Format_TextBox_Uhrzeit(ByRef Text As String)
        ' InStr is 1-based and returns 0 when there is no colon.
        Dim DPP As Integer = InStr(Text, ":")
        Dim Minuten As String 'Minutenteil der Uhrzeit
        Dim Stunden As String 'Stundenteil der Uhrzeit

        If Text <> "" Then

            'Wenn Doppelpunkt gesetzt worden ist...
            If DPP > 0 Then

                'Wenn vor DPP mindestens noch 1 Zeichen steht...
                If DPP > 1 Then
                    Stunden = Mid(Text, 1, DPP - 1)
                    If Len(Stunden) = 1 Then
                        Stunden = "0" & Stunden
                    ElseIf Len(Stunden) > 2 Then
                        Stunden = Mid(Stunden, 1, 2)
                    End If
                Else
                    Stunden = "00"
                End If

                'Wenn nach DPP noch 1 Zeichen steht...
                If Len(Text) > DPP Then
                    ' Takes everything after the colon, then keeps two characters, so "12:345"
                    ' gives minutes "34".
                    Minuten = Mid(Text, DPP + 1, Len(Text) - DPP)
                    If Len(Minuten) = 1 Then
                        Minuten = "0" & Minuten
                    ElseIf Len(Minuten) > 2 Then
                        Minuten = Mid(Minuten, 1, 2)
                    End If
                Else
                    Minuten = "00"
                End If

            Else
                If Len(Text) >= 2 Then
                    Stunden = Mid(Text, 1, 2)
                Else
                    Stunden = "0" & Text
                End If
                Minuten = "00"

            End If

            'Schauen, ob Stunden und Minuten sich im gültigen Bereich befinden. Wenn das nicht der Fall ist in den Minuten- und/oder Stundenteil jeweils die Ziffernfolge 00 reservieren.
            If CInt(Stunden) > 23 Then Stunden = "00"
            ' CInt expects digit-only parts, as Kontr_TextBox_UhrZeit leaves them. An hour above
            ' 23 or a minute above 59 becomes "00", so "25:70" gives "00:00".
            If CInt(Minuten) > 59 Then Minuten = "00"

            Text = Stunden & ":" & Minuten

        End If
    End Sub

End Module
