' Test helpers shared by both parts' tests: a fresh data folder and answers to modal windows.
Friend Module TestUtil

    ' A new empty folder below the temp folder; with Source\Costs and Source\DriverLog made in it
    ' for part 1.0, which reads and writes below the current directory.
    Function NeuerOrdner() As String
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), "co" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "Source", "Costs"))
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "Source", "DriverLog"))
        Environment.CurrentDirectory = d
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

    ' Clicks the first cell of a grid's row, as the user's left mouse button does.
    Sub Klicke(ByVal grid As DataGrid, ByVal zeile As Integer)
        Dim r As Drawing.Rectangle = grid.GetCellBounds(zeile, 0)
        Dim m As New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y + 2, 0)
        For Each n As String In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGrid).GetMethod(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {m})
        Next
    End Sub

End Module
