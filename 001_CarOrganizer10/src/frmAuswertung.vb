Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAuswertung))
        Me.mnuAuswertung = New System.Windows.Forms.MainMenu
        Me.mnuDatei = New System.Windows.Forms.MenuItem
        Me.mnuDrucken = New System.Windows.Forms.MenuItem
        Me.mnuBeenden = New System.Windows.Forms.MenuItem
        Me.mnuExtras = New System.Windows.Forms.MenuItem
        Me.mnuZeitraum = New System.Windows.Forms.MenuItem
        Me.mnuMonat = New System.Windows.Forms.MenuItem
        Me.mnuJahr = New System.Windows.Forms.MenuItem
        Me.mnuAnsicht = New System.Windows.Forms.MenuItem
        Me.mnuKraftstVerbr = New System.Windows.Forms.MenuItem
        Me.mnuGesamt = New System.Windows.Forms.MenuItem
        Me.mnuOptionen = New System.Windows.Forms.MenuItem
        Me.picGrafik = New System.Windows.Forms.PictureBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdDrucken = New System.Windows.Forms.Button
        Me.lblAuswertung = New System.Windows.Forms.Label
        Me.grpUebersicht = New System.Windows.Forms.GroupBox
        Me.lblMinVerbrEinheit = New System.Windows.Forms.Label
        Me.lblMinVerbrWert = New System.Windows.Forms.Label
        Me.lblMinVerbr = New System.Windows.Forms.Label
        Me.lblMaxVerbrEinheit = New System.Windows.Forms.Label
        Me.lblMaxVerbrWert = New System.Windows.Forms.Label
        Me.lblMaxVerbr = New System.Windows.Forms.Label
        Me.lblKostDurchSchnWaehr = New System.Windows.Forms.Label
        Me.lblKostDurchSchnWert = New System.Windows.Forms.Label
        Me.lblKostDurchSchn = New System.Windows.Forms.Label
        Me.lblDurchSchnVerbrEinheit = New System.Windows.Forms.Label
        Me.lblDurchSchnVerbrWert = New System.Windows.Forms.Label
        Me.lblDurchSchnVerbr = New System.Windows.Forms.Label
        Me.lblGesamtKostWaehr = New System.Windows.Forms.Label
        Me.lblGesamtKostWert = New System.Windows.Forms.Label
        Me.lblGesamtKost = New System.Windows.Forms.Label
        Me.dlgPrintAusw = New System.Windows.Forms.PrintDialog
        Me.prtDocAusw = New System.Drawing.Printing.PrintDocument
        Me.grpUebersicht.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuAuswertung
        '
        Me.mnuAuswertung.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDatei, Me.mnuExtras})
        '
        'mnuDatei
        '
        Me.mnuDatei.Index = 0
        Me.mnuDatei.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDrucken, Me.mnuBeenden})
        Me.mnuDatei.Text = "Datei"
        '
        'mnuDrucken
        '
        Me.mnuDrucken.Index = 0
        Me.mnuDrucken.Text = "Drucken"
        '
        'mnuBeenden
        '
        Me.mnuBeenden.Index = 1
        Me.mnuBeenden.Text = "Beenden"
        '
        'mnuExtras
        '
        Me.mnuExtras.Index = 1
        Me.mnuExtras.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuZeitraum, Me.mnuAnsicht, Me.mnuOptionen})
        Me.mnuExtras.Text = "Extras"
        '
        'mnuZeitraum
        '
        Me.mnuZeitraum.Index = 0
        Me.mnuZeitraum.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMonat, Me.mnuJahr})
        Me.mnuZeitraum.Text = "Zeitraum"
        '
        'mnuMonat
        '
        Me.mnuMonat.Index = 0
        Me.mnuMonat.Text = "Monatsübersicht"
        '
        'mnuJahr
        '
        Me.mnuJahr.Index = 1
        Me.mnuJahr.Text = "Jahresübersicht"
        '
        'mnuAnsicht
        '
        Me.mnuAnsicht.Index = 1
        Me.mnuAnsicht.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuKraftstVerbr, Me.mnuGesamt})
        Me.mnuAnsicht.Text = "Ansicht"
        '
        'mnuKraftstVerbr
        '
        Me.mnuKraftstVerbr.Index = 0
        Me.mnuKraftstVerbr.Text = "Kraftstoffverbrauch"
        '
        'mnuGesamt
        '
        Me.mnuGesamt.Index = 1
        Me.mnuGesamt.Text = "Gesamtübersicht"
        '
        'mnuOptionen
        '
        Me.mnuOptionen.Index = 2
        Me.mnuOptionen.Text = "Optionen"
        '
        'picGrafik
        '
        Me.picGrafik.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.picGrafik.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picGrafik.Location = New System.Drawing.Point(248, 8)
        Me.picGrafik.Name = "picGrafik"
        Me.picGrafik.Size = New System.Drawing.Size(552, 408)
        Me.picGrafik.TabIndex = 0
        Me.picGrafik.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(128, 392)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(104, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'cmdDrucken
        '
        Me.cmdDrucken.Location = New System.Drawing.Point(8, 392)
        Me.cmdDrucken.Name = "cmdDrucken"
        Me.cmdDrucken.Size = New System.Drawing.Size(104, 24)
        Me.cmdDrucken.TabIndex = 2
        Me.cmdDrucken.Text = "Drucken"
        '
        'lblAuswertung
        '
        Me.lblAuswertung.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuswertung.ForeColor = System.Drawing.Color.Navy
        Me.lblAuswertung.Location = New System.Drawing.Point(8, 8)
        Me.lblAuswertung.Name = "lblAuswertung"
        Me.lblAuswertung.Size = New System.Drawing.Size(224, 32)
        Me.lblAuswertung.TabIndex = 3
        Me.lblAuswertung.Text = "Kraftstoffverbrauch"
        '
        'grpUebersicht
        '
        Me.grpUebersicht.Controls.Add(Me.lblMinVerbrEinheit)
        Me.grpUebersicht.Controls.Add(Me.lblMinVerbrWert)
        Me.grpUebersicht.Controls.Add(Me.lblMinVerbr)
        Me.grpUebersicht.Controls.Add(Me.lblMaxVerbrEinheit)
        Me.grpUebersicht.Controls.Add(Me.lblMaxVerbrWert)
        Me.grpUebersicht.Controls.Add(Me.lblMaxVerbr)
        Me.grpUebersicht.Controls.Add(Me.lblKostDurchSchnWaehr)
        Me.grpUebersicht.Controls.Add(Me.lblKostDurchSchnWert)
        Me.grpUebersicht.Controls.Add(Me.lblKostDurchSchn)
        Me.grpUebersicht.Controls.Add(Me.lblDurchSchnVerbrEinheit)
        Me.grpUebersicht.Controls.Add(Me.lblDurchSchnVerbrWert)
        Me.grpUebersicht.Controls.Add(Me.lblDurchSchnVerbr)
        Me.grpUebersicht.Controls.Add(Me.lblGesamtKostWaehr)
        Me.grpUebersicht.Controls.Add(Me.lblGesamtKostWert)
        Me.grpUebersicht.Controls.Add(Me.lblGesamtKost)
        Me.grpUebersicht.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpUebersicht.Location = New System.Drawing.Point(8, 48)
        Me.grpUebersicht.Name = "grpUebersicht"
        Me.grpUebersicht.Size = New System.Drawing.Size(224, 304)
        Me.grpUebersicht.TabIndex = 4
        Me.grpUebersicht.TabStop = False
        Me.grpUebersicht.Text = "Monatsübersicht"
        '
        'lblMinVerbrEinheit
        '
        Me.lblMinVerbrEinheit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinVerbrEinheit.Location = New System.Drawing.Point(168, 264)
        Me.lblMinVerbrEinheit.Name = "lblMinVerbrEinheit"
        Me.lblMinVerbrEinheit.Size = New System.Drawing.Size(48, 16)
        Me.lblMinVerbrEinheit.TabIndex = 14
        Me.lblMinVerbrEinheit.Text = "l/100 km"
        '
        'lblMinVerbrWert
        '
        Me.lblMinVerbrWert.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblMinVerbrWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinVerbrWert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinVerbrWert.Location = New System.Drawing.Point(105, 264)
        Me.lblMinVerbrWert.Name = "lblMinVerbrWert"
        Me.lblMinVerbrWert.Size = New System.Drawing.Size(56, 16)
        Me.lblMinVerbrWert.TabIndex = 13
        Me.lblMinVerbrWert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMinVerbr
        '
        Me.lblMinVerbr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinVerbr.Location = New System.Drawing.Point(8, 264)
        Me.lblMinVerbr.Name = "lblMinVerbr"
        Me.lblMinVerbr.Size = New System.Drawing.Size(96, 32)
        Me.lblMinVerbr.TabIndex = 12
        Me.lblMinVerbr.Text = "Minimal-verbrauch"
        '
        'lblMaxVerbrEinheit
        '
        Me.lblMaxVerbrEinheit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxVerbrEinheit.Location = New System.Drawing.Point(168, 216)
        Me.lblMaxVerbrEinheit.Name = "lblMaxVerbrEinheit"
        Me.lblMaxVerbrEinheit.Size = New System.Drawing.Size(48, 16)
        Me.lblMaxVerbrEinheit.TabIndex = 11
        Me.lblMaxVerbrEinheit.Text = "l/100 km"
        '
        'lblMaxVerbrWert
        '
        Me.lblMaxVerbrWert.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblMaxVerbrWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxVerbrWert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxVerbrWert.Location = New System.Drawing.Point(105, 216)
        Me.lblMaxVerbrWert.Name = "lblMaxVerbrWert"
        Me.lblMaxVerbrWert.Size = New System.Drawing.Size(56, 16)
        Me.lblMaxVerbrWert.TabIndex = 10
        Me.lblMaxVerbrWert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMaxVerbr
        '
        Me.lblMaxVerbr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxVerbr.Location = New System.Drawing.Point(8, 216)
        Me.lblMaxVerbr.Name = "lblMaxVerbr"
        Me.lblMaxVerbr.Size = New System.Drawing.Size(96, 32)
        Me.lblMaxVerbr.TabIndex = 9
        Me.lblMaxVerbr.Text = "Maximal-verbrauch"
        '
        'lblKostDurchSchnWaehr
        '
        Me.lblKostDurchSchnWaehr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKostDurchSchnWaehr.Location = New System.Drawing.Point(168, 80)
        Me.lblKostDurchSchnWaehr.Name = "lblKostDurchSchnWaehr"
        Me.lblKostDurchSchnWaehr.Size = New System.Drawing.Size(48, 16)
        Me.lblKostDurchSchnWaehr.TabIndex = 8
        Me.lblKostDurchSchnWaehr.Text = "WAEHR"
        '
        'lblKostDurchSchnWert
        '
        Me.lblKostDurchSchnWert.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblKostDurchSchnWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKostDurchSchnWert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKostDurchSchnWert.Location = New System.Drawing.Point(105, 80)
        Me.lblKostDurchSchnWert.Name = "lblKostDurchSchnWert"
        Me.lblKostDurchSchnWert.Size = New System.Drawing.Size(56, 16)
        Me.lblKostDurchSchnWert.TabIndex = 7
        Me.lblKostDurchSchnWert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKostDurchSchn
        '
        Me.lblKostDurchSchn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKostDurchSchn.Location = New System.Drawing.Point(8, 80)
        Me.lblKostDurchSchn.Name = "lblKostDurchSchn"
        Me.lblKostDurchSchn.Size = New System.Drawing.Size(96, 32)
        Me.lblKostDurchSchn.TabIndex = 6
        Me.lblKostDurchSchn.Text = "Kosten pro Liter (Durchschnitt)"
        '
        'lblDurchSchnVerbrEinheit
        '
        Me.lblDurchSchnVerbrEinheit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDurchSchnVerbrEinheit.Location = New System.Drawing.Point(168, 176)
        Me.lblDurchSchnVerbrEinheit.Name = "lblDurchSchnVerbrEinheit"
        Me.lblDurchSchnVerbrEinheit.Size = New System.Drawing.Size(48, 16)
        Me.lblDurchSchnVerbrEinheit.TabIndex = 5
        Me.lblDurchSchnVerbrEinheit.Text = "l/100 km"
        '
        'lblDurchSchnVerbrWert
        '
        Me.lblDurchSchnVerbrWert.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDurchSchnVerbrWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDurchSchnVerbrWert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDurchSchnVerbrWert.Location = New System.Drawing.Point(105, 176)
        Me.lblDurchSchnVerbrWert.Name = "lblDurchSchnVerbrWert"
        Me.lblDurchSchnVerbrWert.Size = New System.Drawing.Size(56, 16)
        Me.lblDurchSchnVerbrWert.TabIndex = 4
        Me.lblDurchSchnVerbrWert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDurchSchnVerbr
        '
        Me.lblDurchSchnVerbr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDurchSchnVerbr.Location = New System.Drawing.Point(8, 176)
        Me.lblDurchSchnVerbr.Name = "lblDurchSchnVerbr"
        Me.lblDurchSchnVerbr.Size = New System.Drawing.Size(96, 32)
        Me.lblDurchSchnVerbr.TabIndex = 3
        Me.lblDurchSchnVerbr.Text = "Durchschnitts-verbrauch"
        '
        'lblGesamtKostWaehr
        '
        Me.lblGesamtKostWaehr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGesamtKostWaehr.Location = New System.Drawing.Point(168, 35)
        Me.lblGesamtKostWaehr.Name = "lblGesamtKostWaehr"
        Me.lblGesamtKostWaehr.Size = New System.Drawing.Size(48, 16)
        Me.lblGesamtKostWaehr.TabIndex = 2
        Me.lblGesamtKostWaehr.Text = "WAEHR"
        '
        'lblGesamtKostWert
        '
        Me.lblGesamtKostWert.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblGesamtKostWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGesamtKostWert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGesamtKostWert.Location = New System.Drawing.Point(105, 33)
        Me.lblGesamtKostWert.Name = "lblGesamtKostWert"
        Me.lblGesamtKostWert.Size = New System.Drawing.Size(56, 16)
        Me.lblGesamtKostWert.TabIndex = 1
        Me.lblGesamtKostWert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGesamtKost
        '
        Me.lblGesamtKost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGesamtKost.Location = New System.Drawing.Point(8, 32)
        Me.lblGesamtKost.Name = "lblGesamtKost"
        Me.lblGesamtKost.Size = New System.Drawing.Size(96, 23)
        Me.lblGesamtKost.TabIndex = 0
        Me.lblGesamtKost.Text = "Gesamtkosten"
        '
        'frmAuswertung
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(810, 427)
        Me.Controls.Add(Me.grpUebersicht)
        Me.Controls.Add(Me.lblAuswertung)
        Me.Controls.Add(Me.cmdDrucken)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.picGrafik)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuAuswertung
        Me.Name = "frmAuswertung"
        Me.Text = "Auswertung..."
        Me.grpUebersicht.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' Shows an evaluation window with a chart area, a summary group and a menu with two pairs of
    ''' exclusive options: period (month or year) and view (fuel consumption or total). Load and
    ''' every switch of either pair run the same three steps in the same order:
    ''' Sprache_Einstellen_Auswertung, then Fenster_Einstellen_Auswertung, then Zeichne_Diagramm.
    ''' The menu Checked flags hold the current selection, and cmdDrucken_Click reads the period
    ''' flag to decide whether to check TabelleKosten or JahresUebersicht for data. Printing goes
    ''' through the print dialog and prtDocAusw only when that check finds data.
    ''' </summary>
    Private Sub frmAuswertung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Setzt Standartwerte für Checked - beim Laden
        mnuMonat.Checked = True
        ' These defaults start both pairs with exactly one checked item before the first drawing.
        mnuKraftstVerbr.Checked = True

        'Setzt Sprache
        Sprache_Einstellen_Auswertung()

        'Setzt Fenstereigenschaften
        Fenster_Einstellen_Auswertung()

        'Zeichnet das Diagramm
        Zeichne_Diagramm()

    End Sub
    ''' <summary>
    ''' Forwards to the button handler so both print paths share the same empty-data checks.
    ''' </summary>
    Private Sub mnuDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrucken.Click

        'Druck-Button-Sub aufrufen
        cmdDrucken_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Same effect as cmdOK_Click; both just close the form.
    ''' </summary>
    Private Sub mnuBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBeenden.Click

        'Fenster beenden
        Me.Close()

    End Sub
    ''' <summary>
    ''' Runs the same three-step refresh as Load, so the labels, window setup and chart stay in step
    ''' with the new period.
    ''' </summary>
    Private Sub mnuMonat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonat.Click

        ' A click on the item that is already checked does nothing, so no redraw happens. Monat
        ' and Jahr behave as a pair with exactly one of them checked.
        If mnuMonat.Checked = False Then

            'Setzt Checked - Eigenschaften
            mnuMonat.Checked = True
            ' Clearing the partner keeps the pair exclusive; if both stayed checked,
            ' cmdDrucken_Click would still take the month branch because it tests mnuMonat first.
            mnuJahr.Checked = False

            'Setzt Sprache
            Sprache_Einstellen_Auswertung()

            'Passt Fenster an
            Fenster_Einstellen_Auswertung()

            'Zeichnet das Diagramm
            Zeichne_Diagramm()

        End If

    End Sub
    ''' <summary>
    ''' Mirror of mnuMonat_Click for the year period.
    ''' </summary>
    Private Sub mnuJahr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJahr.Click

        ' Same pair rule as for Monat: only a switch away from the other item redraws.
        If mnuJahr.Checked = False Then

            'Setzt Checked - Eigenschaften
            mnuJahr.Checked = True
            ' With mnuMonat cleared, cmdDrucken_Click takes its year branch and sums
            ' JahresUebersicht instead of checking TabelleKosten.
            mnuMonat.Checked = False

            'Setzt Sprache
            Sprache_Einstellen_Auswertung()

            'Passt Fenster an
            Fenster_Einstellen_Auswertung()

            'Zeichnet das Diagramm
            Zeichne_Diagramm()

        End If

    End Sub
    ''' <summary>
    ''' Mirror of the period handlers for the view pair; the refresh order is the same.
    ''' </summary>
    Private Sub mnuKraftstVerbr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKraftstVerbr.Click

        ' Kraftstoffverbrauch and Gesamt form a second pair, again with exactly one checked.
        If mnuKraftstVerbr.Checked = False Then

            'Setzt Checked - Eigenschaften
            mnuKraftstVerbr.Checked = True
            ' Unchecking Gesamt here keeps exactly one view item checked.
            mnuGesamt.Checked = False

            'Setzt Sprache
            Sprache_Einstellen_Auswertung()

            'Passt Fenster an
            Fenster_Einstellen_Auswertung()

            'Zeichnet das Diagramm
            Zeichne_Diagramm()

        End If

    End Sub
    ''' <summary>
    ''' Mirror of mnuKraftstVerbr_Click for the total view.
    ''' </summary>
    Private Sub mnuGesamt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGesamt.Click

        ' Clicking the item that is already checked skips the refresh entirely.
        If mnuGesamt.Checked = False Then

            'Setzt Checked - Eigenschaften
            mnuGesamt.Checked = True
            ' Clearing the partner keeps the view pair exclusive.
            mnuKraftstVerbr.Checked = False

            'Setzt Sprache
            Sprache_Einstellen_Auswertung()

            'Passt Fenster an
            Fenster_Einstellen_Auswertung()

            'Zeichnet das Diagramm
            Zeichne_Diagramm()

        End If

    End Sub
    ''' <summary>
    ''' ShowDialog blocks until the options window closes, so the chart is redrawn afterwards
    ''' however that window was closed.
    ''' </summary>
    Private Sub mnuOptionen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionen.Click

        'Neue Form erstellen
        Dim objOptFormAusw As New frmAuswertungOptionen

        'Form modal anzeigen
        objOptFormAusw.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' before the redraw.
        objOptFormAusw.Dispose()

        'Zeichnet das Diagramm
        Zeichne_Diagramm()

    End Sub
    ''' <summary>
    ''' Closes the window without printing or saving anything.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'Beendet das Fenster
        Me.Close()

    End Sub

    ''' <summary>
    ''' Prints the current summary, but only when the selected period has data; otherwise it returns
    ''' without showing the print dialog.
    ''' </summary>
    Private Sub cmdDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrucken.Click

        'Deklarationsteil
        Dim sumkosten As Single = 0
        ' Month index for the year loop, 0 to 11.
        Dim i As Integer

        ' The month view is tested first; whenever mnuMonat is unchecked, the year view is
        ' assumed.
        If mnuMonat.Checked = True Then

            'Überprüfung ob Daten vorhanden in der Monatstabelle 'Kosten'
            If TabelleKosten.Rows.Count = 0 Then Exit Sub

        Else

            'Überprüfung ob Daten vorhanden in JahresUeberischt
            For i = 0 To 11
                ' Adds the four cost sums of all twelve months, so JahresUebersicht must hold at
                ' least entries 0 to 11. For example, a single month with SummeTanken 50 gives a
                ' total of 50, which is enough to print.
                sumkosten = sumkosten + JahresUebersicht(i).SummeTanken + JahresUebersicht(i).SummeService + JahresUebersicht(i).SummeFixKosten + JahresUebersicht(i).SummeSonstiges
            Next i

            ' Only a total of exactly zero counts as "no data" for the year view. In that case
            ' nothing is printed and no dialog appears.
            If sumkosten = 0 Then Exit Sub

        End If

        'Drucken der Seite
        dlgPrintAusw.Document = prtDocAusw
        ' The document is assigned before the dialog opens so the chosen printer settings apply to
        ' prtDocAusw. Cancelling the dialog prints nothing.
        If dlgPrintAusw.ShowDialog() = DialogResult.OK Then prtDocAusw.Print()

    End Sub


End Class
