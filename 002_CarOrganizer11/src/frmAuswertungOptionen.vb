''' <summary>
''' Dialog for the chart colours, the show-values flags and the chart type of both views. The swatch
''' labels, checkboxes and radio buttons hold the working copy,
''' so nothing reaches GrafikOptionen until OK is pressed.
''' </summary>
Public Class frmAuswertungOptionen
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    ''' <summary>
    ''' Load and every click handler use the swatch labels, checkboxes, radio buttons and dlgColAusw
    ''' that InitializeComponent sets up, so no control may be touched before that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Der Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Hinzufügungen nach dem Aufruf von InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Sets the texts first, then fills every swatch, checkbox and radio button from the values
    ''' stored in GrafikOptionen.
    ''' </summary>
    Private Sub frmAuswertungOptionen_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are set first; the language routine changes only Text properties, so it never
        ' overwrites the colours, check states or chart type loaded below.
        Sprache_Einstellen_AuswertungOptionen()
        'Farben einstellen
        lblHintergrFarbeWert.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Hintergrund_Kraftst
        ' Each swatch label's BackColor is the working value for one GrafikOptionen colour, and
        ' cmdOK_Click reads the same labels back, so a new colour needs a line here, a button
        ' handler and a matching line in cmdOK_Click.
        lblDiagrFarbenKraftst_01.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_KraftstVerbr
        lblHintergrFarbeGesamtWert.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Hintergrund_Gesamt
        ' Swatches 01 to 04 must stay in the order Tanken, Service, Fixe Kosten, Sonstiges.
        lblDiagrFarben_01.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Tanken
        lblDiagrFarben_02.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Service
        lblDiagrFarben_03.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_FixeKosten
        lblDiagrFarben_04.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Sonstiges
        lblLinienFarben_01.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Linie_KraftstKosten
        ' The two line colours fill lblLinienFarben_01 and _02 in the order KraftstKosten,
        ' Mittelwert, and cmdOK_Click writes them back in that same pairing.
        lblLinienFarben_02.BackColor = mdlDateiInOut.GrafikOptionen.Farbe_Linie_Mittelwert
        'Wert Check_WerteAnzeigen einstellen
        chkWerteAnz.Checked = mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Kraftst
        ' The checkbox states are the working copy of the two show-values flags and are read back
        ' unchanged by cmdOK_Click.
        chkWerteAnzGesamt.Checked = mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Gesamt
        'Diagrammart einstellen (False = Kreisdiagramm)
        rdbSaeulendiagramm.Checked = mdlDateiInOut.GrafikOptionen.Saeulendiagramm
        ' Both radio buttons are set from the one Boolean so exactly one starts checked; OK stores
        ' only rdbSaeulendiagramm.Checked, so a checked pie chart button is saved as False.
        rdbKreisdiagramm.Checked = Not mdlDateiInOut.GrafikOptionen.Saeulendiagramm
    End Sub

    Private Sub cmdHintergrFarbe_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdHintergrFarbe.Click
        ' All ten buttons share one ColorDialog, so it is preset from this swatch; otherwise it
        ' would open on the colour last picked for another swatch.
        dlgColAusw.Color = lblHintergrFarbeWert.BackColor
        ' Only OK in the colour dialog copies the picked colour to the swatch; Cancel leaves the
        ' swatch as it was, and in either case GrafikOptionen stays unchanged until cmdOK_Click.
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblHintergrFarbeWert.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdDiagrFarbenKraftst_01_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdDiagrFarbenKraftst_01.Click
        ' The same preset-then-copy pattern as cmdHintergrFarbe_Click, here for the fuel
        ' consumption bar colour.
        dlgColAusw.Color = lblDiagrFarbenKraftst_01.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblDiagrFarbenKraftst_01.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdHintergrFarbeGesamt_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdHintergrFarbeGesamt.Click
        ' Presetting from lblHintergrFarbeGesamtWert keeps the overall view's background separate
        ' from the fuel view's background swatch, although both captions read the same.
        dlgColAusw.Color = lblHintergrFarbeGesamtWert.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblHintergrFarbeGesamtWert.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdDiagrFarben_01_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdDiagrFarben_01.Click
        ' Each handler must preset from and write back to its own label; a copied handler that
        ' keeps the old label name would edit the wrong swatch.
        dlgColAusw.Color = lblDiagrFarben_01.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblDiagrFarben_01.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdDiagrFarben_02_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdDiagrFarben_02.Click
        ' Swatch 02 is the Service column, matching Farbe_Saeule_Service in Load and in
        ' cmdOK_Click.
        dlgColAusw.Color = lblDiagrFarben_02.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblDiagrFarben_02.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdDiagrFarben_03_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdDiagrFarben_03.Click
        ' Swatch 03 is the Fixe Kosten column.
        dlgColAusw.Color = lblDiagrFarben_03.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblDiagrFarben_03.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdDiagrFarben_04_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdDiagrFarben_04.Click
        ' Swatch 04 is the Sonstiges column.
        dlgColAusw.Color = lblDiagrFarben_04.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblDiagrFarben_04.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdLinienFarben_01_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdLinienFarben_01.Click
        ' Line swatch 01 pairs with Farbe_Linie_KraftstKosten in Load and in cmdOK_Click.
        dlgColAusw.Color = lblLinienFarben_01.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblLinienFarben_01.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdLinienFarben_02_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdLinienFarben_02.Click
        ' Line swatch 02 pairs with Farbe_Linie_Mittelwert.
        dlgColAusw.Color = lblLinienFarben_02.BackColor
        If dlgColAusw.ShowDialog() = DialogResult.OK Then
            lblLinienFarben_02.BackColor = dlgColAusw.Color
        End If
    End Sub

    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        ' Closing without copying discards every change, because Load refills all controls from
        ' GrafikOptionen the next time the form opens.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies all ten swatches, both checkboxes and the chart type into GrafikOptionen together;
    ''' the form itself keeps no settings.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdOK.Click
        'Farben zuweisen
        mdlDateiInOut.GrafikOptionen.Farbe_Hintergrund_Kraftst = lblHintergrFarbeWert.BackColor
        ' Each assignment mirrors one line in Load; the pairs must stay identical in both places,
        ' or a colour would come back on a different swatch after OK.
        mdlDateiInOut.GrafikOptionen.Farbe_Saeule_KraftstVerbr = lblDiagrFarbenKraftst_01.BackColor
        mdlDateiInOut.GrafikOptionen.Farbe_Hintergrund_Gesamt = lblHintergrFarbeGesamtWert.BackColor
        mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Tanken = lblDiagrFarben_01.BackColor
        mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Service = lblDiagrFarben_02.BackColor
        mdlDateiInOut.GrafikOptionen.Farbe_Saeule_FixeKosten = lblDiagrFarben_03.BackColor
        mdlDateiInOut.GrafikOptionen.Farbe_Saeule_Sonstiges = lblDiagrFarben_04.BackColor
        mdlDateiInOut.GrafikOptionen.Farbe_Linie_KraftstKosten = lblLinienFarben_01.BackColor
        mdlDateiInOut.GrafikOptionen.Farbe_Linie_Mittelwert = lblLinienFarben_02.BackColor
        'Check_WerteAnzeigen zuweisen
        mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Kraftst = chkWerteAnz.Checked
        ' The checkbox states go back into the same two flags they were read from in Load.
        mdlDateiInOut.GrafikOptionen.Check_WerteAnzeigen_Gesamt = chkWerteAnzGesamt.Checked
        'Diagrammart zuweisen
        mdlDateiInOut.GrafikOptionen.Saeulendiagramm = rdbSaeulendiagramm.Checked
        ' Close comes last so every value is stored before the form goes; this handler itself
        ' writes no file.
        Me.Close()
    End Sub

#Region " Deklarationen der Sub's zum Handhaben verschiedener Sprachversionen "
    ''' <summary>
    ''' Only captions change here; no value in GrafikOptionen is read or written.
    ''' </summary>
    Private Sub Sprache_Einstellen_AuswertungOptionen()
        ' Die Sprache "Deutsch" wird als Standard verwendet, falls entweder "Deutsch"
        ' oder ein anderer Wert als "Deutsch" oder "English" gespeichert wurde. Nur
        ' wenn "English" explizit eingestellt ist, wird die Sprache auf "English" ge-
        ' stellt.
        Select Case mdlDateiInOut.Optionen.Sprache
            ' The Deutsch branch sets the same texts as Case Else, so any caption change must be
            ' made in both branches or the two German paths would differ.
            Case "Deutsch"
                Me.Text = "Optionen"
                grpKraftst.Text = "Kraftstoffverbrauch"
                grpGesamt.Text = "Gesamtübersicht"
                lblHintergrFarbe.Text = "Hintergrundfarbe"
                lblHintergrFarbeGesamt.Text = "Hintergrundfarbe"
                lblDiagrFarbenKraftst.Text = "Diagrammfarbe"
                lblVerbrauch.Text = "Verbrauch"
                lblDiagrFarben.Text = "Diagrammfarben"
                lblTanken.Text = "Tanken"
                lblService.Text = "Service"
                lblFixeKosten.Text = "Fixe Kosten"
                lblSonstiges.Text = "Sonstiges"
                lblLinien.Text = "Linienfarben"
                lblKraftstKost.Text = "Kraftstoffkosten"
                lblMittelwert.Text = "Mittelwert"
                chkWerteAnz.Text = "Werte anzeigen"
                chkWerteAnzGesamt.Text = "Werte anzeigen"
                rdbKreisdiagramm.Text = "Kreisdiagramm"
                rdbSaeulendiagramm.Text = "Säulendiagramm"
            ' Only the exact value "English" reaches this branch; "english" or any other spelling
            ' falls through to the German texts in Case Else.
            Case "English"
                Me.Text = "Options"
                grpKraftst.Text = "Fuel consumption"
                grpGesamt.Text = "Overall view"
                lblHintergrFarbe.Text = "Backgroundcolor"
                lblHintergrFarbeGesamt.Text = "Backgroundcolor"
                lblDiagrFarbenKraftst.Text = "Chart color"
                lblVerbrauch.Text = "Consumption"
                lblDiagrFarben.Text = "Chart colors"
                lblTanken.Text = "Fuel"
                lblService.Text = "Service"
                lblFixeKosten.Text = "Fix costs"
                lblSonstiges.Text = "Miscellaneous"
                lblLinien.Text = "Line colors"
                lblKraftstKost.Text = "Fuel costs"
                lblMittelwert.Text = "Average"
                chkWerteAnz.Text = "Show values"
                chkWerteAnzGesamt.Text = "Show values"
                rdbKreisdiagramm.Text = "Pie chart"
                rdbSaeulendiagramm.Text = "Bar chart"
            ' Reached for any stored value other than "Deutsch" or "English", for example an empty
            ' string, so the form never keeps the designer's captions unchanged.
            Case Else ' Default value: Deutsch
                Me.Text = "Optionen"
                grpKraftst.Text = "Kraftstoffverbrauch"
                grpGesamt.Text = "Gesamtübersicht"
                lblHintergrFarbe.Text = "Hintergrundfarbe"
                lblHintergrFarbeGesamt.Text = "Hintergrundfarbe"
                lblDiagrFarbenKraftst.Text = "Diagrammfarbe"
                lblVerbrauch.Text = "Verbrauch"
                lblDiagrFarben.Text = "Diagrammfarben"
                lblTanken.Text = "Tanken"
                lblService.Text = "Service"
                lblFixeKosten.Text = "Fixe Kosten"
                lblSonstiges.Text = "Sonstiges"
                lblLinien.Text = "Linienfarben"
                lblKraftstKost.Text = "Kraftstoffkosten"
                lblMittelwert.Text = "Mittelwert"
                chkWerteAnz.Text = "Werte anzeigen"
                chkWerteAnzGesamt.Text = "Werte anzeigen"
                rdbKreisdiagramm.Text = "Kreisdiagramm"
                rdbSaeulendiagramm.Text = "Säulendiagramm"
        End Select
    End Sub
#End Region

End Class
