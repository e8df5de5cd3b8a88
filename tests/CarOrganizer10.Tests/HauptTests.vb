Imports System.IO

Public Class HauptTests

    ' Adds a vehicle in the options and a fuel and a service entry, closes and reads the month file.
    <Fact> Sub Eintraege_werden_beim_Schliessen_gespeichert()
        Dim f As frmHaupt = Start("Golf")
        Eintrag(f, 0, "1500", "55,5", "40")
        Eintrag(f, 1, "Inspektion", "120")
        f.Close()
        Dim datei As String = File.ReadAllText(Path.Combine("Source", "Costs", "1_Kosten_" & Today.Year & "_" & Today.Month & ".km"))
        Assert.Contains("Tanken" & vbLf & Today.Date.ToString() & vbLf & "1500" & vbLf & "#" & vbLf & "40" & vbLf & "55,50" & vbLf & "EUR", datei.Replace(vbCr, ""))
        Assert.Contains("Service" & vbLf & Today.Date.ToString() & vbLf & "Inspektion" & vbLf & "#" & vbLf & "#" & vbLf & "120,00", datei.Replace(vbCr, ""))
    End Sub

End Class
