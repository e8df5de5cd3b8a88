Imports System.IO

Public Class ExtrasTests

    ' "Vollversion anmelden / kaufen": an empty code does nothing, "123" is refused with a message; the dialog stays open, the full version off.
    <Fact> Sub Falscher_Code_wird_abgewiesen()
        NeuerOrdner()
        Dim f As New frmHaupt
        f.Show()
        Dim text As Func(Of String) = Nothing
        Dim offen As Boolean
        Bei("frmAnmeldung", Sub(a)
                                Dim an As frmAnmeldung = a
                                an.cmdAnmelden.PerformClick()
                                an.txtCode.Text = "123"
                                text = Meldung(DialogResult.OK)
                                an.cmdAnmelden.PerformClick()
                                offen = an.Visible
                                an.Close()
                            End Sub)
        f.mnuKaufen.PerformClick()
        f.Close()
        Assert.StartsWith("Anmeldung fehlgeschlagen", text())
        Assert.True(offen)
        Assert.False(Optionen.Vollversion)
    End Sub

    ' "Info..." opens frmInfo; the pages that Help (F1) and "buy" open ship in Source\Help beside the program.
    <Fact> Sub Info_und_Hilfeseiten()
        NeuerOrdner()
        Dim f As New frmHaupt
        f.Show()
        Dim titel As String = Nothing
        Bei("frmInfo", Sub(i)
                           titel = i.Text
                           i.Close()
                       End Sub)
        f.mnuInfo.PerformClick()
        f.Close()
        Assert.Equal("Info...", titel)
        Dim hilfe As String = Path.Combine(Path.GetDirectoryName(GetType(frmHaupt).Assembly.Location), "Source", "Help")
        For Each s As String In {"index.htm", "index_eng.htm", "vollvers.htm"}
            Assert.True(File.Exists(Path.Combine(hilfe, s)), s)
        Next
    End Sub

End Class
