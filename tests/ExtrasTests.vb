Imports System.IO

' The tests of ExtrasTests that are the same in both parts.
Partial Public Class ExtrasTests

    ' "Vollversion anmelden / kaufen": an empty code does nothing, "123" is refused with a message; the dialog stays open, the full version off.
    <Fact> Sub Falscher_Code_wird_abgewiesen()
        Dim f As frmHaupt = Start()
        Dim text As Func(Of String) = Nothing
        Dim offen As Boolean
        Im(Of frmAnmeldung)(AddressOf f.mnuKaufen.PerformClick,
            Sub(an)
                an.cmdAnmelden.PerformClick()
                an.txtCode.Text = "123"
                text = Meldung(DialogResult.OK)
                an.cmdAnmelden.PerformClick()
                offen = an.Visible
            End Sub)
        f.Close()
        Assert.StartsWith("Anmeldung fehlgeschlagen", text())
        Assert.True(offen)
        Assert.False(Optionen.Vollversion)
    End Sub

    ' "Info..." opens frmInfo; the pages that Help (F1) and "buy" open ship in Source\Help beside the program.
    <Fact> Sub Info_und_Hilfeseiten()
        Dim f As frmHaupt = Start()
        Dim titel As String = Nothing
        Im(Of frmInfo)(AddressOf f.mnuInfo.PerformClick, Sub(i) titel = i.Text)
        f.Close()
        Assert.Equal("Info...", titel)
        Dim hilfe As String = Path.Combine(Path.GetDirectoryName(GetType(frmHaupt).Assembly.Location), "Source", "Help")
        For Each s As String In {"index.htm", "index_eng.htm", "vollvers.htm"}
            Assert.True(File.Exists(Path.Combine(hilfe, s)), s)
        Next
    End Sub

End Class
