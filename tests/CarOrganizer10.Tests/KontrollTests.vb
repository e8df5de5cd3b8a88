Public Class KontrollTests

    ' The input filters keep only what each box allows (one decimal separator, seven digits, four-digit years, one colon) and move the caret back.
    <Fact> Sub Eingabefilter()
        Dim s As String = "1.2a,3,4"
        Dim pos As Integer = 8
        Kontr_TextBox_Zahl(s, pos)
        Assert.Equal("12,34", s)
        Assert.Equal(5, pos)
        s = "12a456789"
        Kontr_TextBox_Integer(s, pos)
        Assert.Equal("124567", s)
        s = "20a56"
        Kontr_TextBox_Jahr(s, pos)
        Assert.Equal("205", s)
        s = "1a2:3:4"
        Kontr_TextBox_UhrZeit(s, pos)
        Assert.Equal("12:34", s)
    End Sub

    ' Format_TextBox_Uhrzeit pads, cuts and resets hours and minutes to HH:mm.
    <Fact> Sub Uhrzeit_formatieren()
        For Each fall As String() In {New String() {"7:5", "07:05"}, New String() {"123:456", "12:45"}, New String() {":", "00:00"},
                                      New String() {"9", "09:00"}, New String() {"1830", "18:00"}, New String() {"25:30", "00:30"},
                                      New String() {"12:75", "12:00"}, New String() {"", ""}}
            Dim t As String = fall(0)
            Format_TextBox_Uhrzeit(t)
            Assert.Equal(fall(1), t)
        Next
    End Sub

End Class
