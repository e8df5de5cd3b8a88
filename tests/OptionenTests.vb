''' <summary>
''' Tests the options window: adding, editing and removing vehicles and currencies, and the
''' language, remarks and hints settings. Each test opens the main window with Start and drives the
''' dialogs by their buttons inside Im or InOptionen callbacks. It then checks the shared state
''' (Fahrzeuge, Waehrung, Optionen, Bemerkungen, TabelleKosten) and the main window's captions.
''' Meldung is called just before the click that should raise a message, and the Func it returns
''' reads that message's text afterwards. Values seen inside the callbacks are stored in locals and
''' asserted once the dialogs are done.
''' </summary>
Public Class OptionenTests

    ' "Neues Fzg..." opens the options: two vehicles added, the second edited in frmOptFzgBearb.
    <Fact> Sub Fahrzeuge_hinzufuegen_bearbeiten_und_entfernen()
        Dim f As frmHaupt = Start()
        Im(Of frmOptionen)(AddressOf f.cmdNeuesFzg.PerformClick,
            Sub(opt)
                opt.txtFzgName.Text = "Golf"
                opt.txtKmStand.Text = "1500"
                opt.cmbBaujahr.Text = "2005"
                opt.cmdFzgHinzufuegen.PerformClick()
                opt.txtFzgName.Text = "Passat"
                ' Diesel is checked only for the second vehicle, so only Fahrzeuge(1).Kraftstoff
                ' is expected to read "Diesel".
                opt.rdbDiesel.Checked = True
                opt.txtKmStand.Text = "2000"
                opt.cmbBaujahr.Text = "2010"
                opt.cmdFzgHinzufuegen.PerformClick()
                ' Index 1 is the second vehicle added, Passat, which the edit window renames and
                ' gives 2500 km.
                opt.lstFzg.SelectedIndex = 1
                Im(Of frmOptFzgBearb)(AddressOf opt.cmdFzgBearbeiten.PerformClick,
                    Sub(fb)
                        fb.txtFzgBearbName.Text = "Passat B6"
                        fb.txtFzgBearbKmStand.Text = "2500"
                        fb.cmdFzgBearbOK.PerformClick()
                    End Sub)
                opt.cmdOK.PerformClick()
            End Sub)
        ' Editing the second vehicle must leave the first vehicle's 1500 km untouched.
        Assert.Equal(1500, Fahrzeuge(0).KmStand)
        ' Name and km come from frmOptFzgBearb, while fuel and year come from the options page, so
        ' both dialogs' input must reach the same entry.
        Assert.Equal({"Passat B6", "Diesel", "2500", "2010"}, {Fahrzeuge(1).Name, Fahrzeuge(1).Kraftstoff, CStr(Fahrzeuge(1).KmStand), CStr(Fahrzeuge(1).Baujahr)})
        Assert.Equal(2, f.cmbFahrzeuge.Items.Count)
        Assert.Equal("Golf", f.cmbFahrzeuge.Text)
        ' Removing asks first: No keeps the vehicle, Yes removes it.
        Dim frage As Func(Of String) = Nothing
        Dim nachNein As Integer
        InOptionen(f, Sub(opt)
                          opt.lstFzg.SelectedIndex = 0
                          ' The No answer is prepared before the click; the list count is read
                          ' before the second removal, so the refused removal can be checked.
                          Meldung(DialogResult.No)
                          opt.cmdFzgEntfernen.PerformClick()
                          nachNein = opt.lstFzg.Items.Count
                          ' frage captures the text of the second confirmation, which is checked
                          ' for "wirklich" after the dialog has closed.
                          frage = Meldung(DialogResult.Yes)
                          opt.cmdFzgEntfernen.PerformClick()
                      End Sub)
        Assert.Contains("wirklich", frage())
        Assert.Equal(2, nachNein)
        ' A UBound of 0 leaves one vehicle; with Golf at index 0 removed, the combo must fall to
        ' Passat B6.
        Assert.Equal(0, UBound(Fahrzeuge))
        Assert.Equal("Passat B6", f.cmbFahrzeuge.Text)
        f.Close()
    End Sub

    ' The only vehicle removed and a new one added in the same options: the new vehicle starts without the removed one's costs.
    <Fact> Sub Neues_Fahrzeug_ohne_Kosten_des_entfernten()
        Dim f As frmHaupt = Start("Golf")
        ' The cost entry belongs to Golf; after Golf is removed and Polo is added in one session,
        ' the cost table must hold none of it.
        Eintrag(f, 1, "Inspektion", "120")
        InOptionen(f, Sub(o)
                          o.lstFzg.SelectedIndex = 0
                          Meldung(DialogResult.Yes)
                          o.cmdFzgEntfernen.PerformClick()
                          o.txtFzgName.Text = "Polo"
                          o.txtKmStand.Text = "500"
                          o.cmbBaujahr.Text = "2010"
                          o.cmdFzgHinzufuegen.PerformClick()
                      End Sub)
        ' The count is read while the main window is still open.
        Dim kosten As Integer = TabelleKosten.Rows.Count
        f.Close()
        Assert.Equal(0, kosten)
    End Sub

    ' Adds USD and CHF, changes CHF's factor, makes CHF the default and removes USD; OK hands it to the main window.
    <Fact> Sub Waehrungen_hinzufuegen_aendern_entfernen_und_Standard()
        Dim f As frmHaupt = Start()
        InOptionen(f, Sub(opt)
                          opt.tabOptionen.SelectedIndex = 1
                          ' CHF is entered twice: the second entry, with 0,6, is expected to
                          ' change the factor of the existing CHF rather than add a third
                          ' currency.
                          For Each w As String() In {New String() {"USD", "0,8"}, New String() {"CHF", "0,5"}, New String() {"CHF", "0,6"}}
                              opt.txtWaehrName.Text = w(0)
                              opt.txtWaehrFaktor.Text = w(1)
                              opt.cmdWaehrHinzfuegen.PerformClick()
                          Next
                          opt.cmbStdWaehr.SelectedItem = "CHF"
                          ' The list now holds EUR, USD and CHF; index 1 is USD, which is no
                          ' longer the default and can therefore be removed.
                          opt.lstWaehrungen.SelectedIndex = 1
                          opt.cmdWaehrEntfernen.PerformClick()
                      End Sub)
        ' Only EUR and CHF remain, so CHF sits at index 1 with the later factor 0,6.
        Assert.Equal(1, UBound(Waehrung))
        Assert.Equal("CHF", Waehrung(1).Name)
        Assert.Equal(0.6F, Waehrung(1).Faktor)
        Assert.Equal("CHF", Optionen.StdWaehrung.Name)
        Assert.Equal(0.6F, Optionen.StdWaehrung.Faktor)
        ' The main window's sum label takes the new default currency's name once OK returns.
        Assert.Equal("CHF", f.lblSummeWaehr.Text)
        f.Close()
    End Sub

    ' Refusals: EUR as a new currency, a name without factor, removing the default currency; EUR at the top is never removed.
    <Fact> Sub Waehrungen_Verweigerungen()
        Dim f As frmHaupt = Start()
        Dim eur, unvollst, std As Func(Of String)
        Dim anzahl As Integer
        InOptionen(f, Sub(opt)
                          opt.tabOptionen.SelectedIndex = 1
                          opt.txtWaehrName.Text = "EUR"
                          opt.txtWaehrFaktor.Text = "2"
                          eur = Meldung(DialogResult.OK)
                          opt.cmdWaehrHinzfuegen.PerformClick()
                          opt.txtWaehrName.Text = "USD"
                          unvollst = Meldung(DialogResult.OK)
                          ' The name is set but the factor is left empty, giving the
                          ' incomplete-input message.
                          opt.cmdWaehrHinzfuegen.PerformClick()
                          opt.txtWaehrFaktor.Text = "0,8"
                          ' With the factor filled in, this click raises no message and adds USD.
                          opt.cmdWaehrHinzfuegen.PerformClick()
                          opt.cmbStdWaehr.SelectedItem = "USD"
                          ' USD is now the default, so removing it must be refused.
                          opt.lstWaehrungen.SelectedIndex = 1
                          std = Meldung(DialogResult.OK)
                          opt.cmdWaehrEntfernen.PerformClick()
                          ' Index 0 is EUR; the count read afterwards must still be 2, EUR and
                          ' USD.
                          opt.lstWaehrungen.SelectedIndex = 0
                          opt.cmdWaehrEntfernen.PerformClick()
                          anzahl = opt.lstWaehrungen.Items.Count
                      End Sub, False)
        f.Close()
        Assert.Equal("EUR ist die Grundwährung und kann nicht ersetzt werden!", eur())
        Assert.Equal("Eingabe für die neue Währung ist unvollständig!", unvollst())
        Assert.Equal("Die Standardwährung kann nicht gelöscht werden!", std())
        Assert.Equal(2, anzahl)
    End Sub

    ' English, remarks off, hints off and "clear history": Cancel discards them, OK keeps them and the windows turn English.
    <Fact> Sub Sprache_Bemerkungen_Hinweise_OK_und_Abbrechen()
        Dim f As frmHaupt = Start()
        ' A stored service remark lets the test see whether "clear history" takes effect.
        Bemerkungen.Service = New String() {"Inspektion"}
        ' The same four changes are made each time; the ok flag chooses whether InOptionen ends
        ' with OK or with Cancel.
        Dim optionen_aendern = Sub(ok As Boolean)
                                   InOptionen(f, Sub(opt)
                                                     opt.tabOptionen.SelectedIndex = 2
                                                     opt.cmbSprache.SelectedItem = "English"
                                                     opt.chkBemSpeichern.Checked = False
                                                     opt.chkHinweise.Checked = False
                                                     opt.cmdBemLoeschen.PerformClick()
                                                 End Sub, ok)
                               End Sub
        ' Cancel run: language, flags and the remark must all be as they were before.
        optionen_aendern(False)
        Assert.Equal({"Deutsch", "Optionen", "True", "True", "Inspektion"}, {Optionen.Sprache, f.mnuOptionen.Text, CStr(Optionen.BemSpeichern), CStr(Optionen.HinwAnz), Bemerkungen.Service(0)})
        ' OK run: the third value checks a button whose English caption differs between the two
        ' parts selected by TEIL11.
        optionen_aendern(True)
#If TEIL11 Then
        Assert.Equal({"English", "Options", "Change", "False", "False"}, {Optionen.Sprache, f.mnuOptionen.Text, f.cmdAendern.Text, CStr(Optionen.BemSpeichern), CStr(Optionen.HinwAnz)})
#Else
        Assert.Equal({"English", "Options", "New Vehicle...", "False", "False"}, {Optionen.Sprache, f.mnuOptionen.Text, f.cmdNeuesFzg.Text, CStr(Optionen.BemSpeichern), CStr(Optionen.HinwAnz)})
#End If
        ' Clearing the history on OK leaves Bemerkungen.Service as Nothing, not an empty array.
        Assert.Null(Bemerkungen.Service)
        Dim titel(1) As String
        Im(Of frmOptionen)(AddressOf f.mnuOptionen.PerformClick, Sub(o) titel(0) = o.Text)
        Im(Of frmAnmeldung)(AddressOf f.mnuKaufen.PerformClick, Sub(a) titel(1) = a.Text)
        ' The calculator is not opened through Im; it is fetched by name from
        ' Application.OpenForms and closed by hand.
        f.mnuTaschenrechner.PerformClick()
        Dim tr As Form = Application.OpenForms("frmTaschenrechner")
        Assert.Equal({"Options", "Purchase / activate fullversion", "Calculator"}, {titel(0), titel(1), tr.Text})
        tr.Close()
        f.Close()
    End Sub

End Class
