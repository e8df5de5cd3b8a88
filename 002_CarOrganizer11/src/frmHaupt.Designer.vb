Partial Class frmHaupt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuDatei As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBeenden As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExtras As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptionen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFragezeichen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHilfe As System.Windows.Forms.MenuItem
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblFahrzeug As System.Windows.Forms.Label
    Friend WithEvents cmdNeuesFzg As System.Windows.Forms.Button
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents dtpDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents mnuRegistrierung As System.Windows.Forms.MenuItem
    Friend WithEvents grdKosten As System.Windows.Forms.DataGrid
    Friend WithEvents lblZwischensumme As System.Windows.Forms.Label
    Friend WithEvents lblSumme As System.Windows.Forms.Label
    Friend WithEvents lblZwischenSummeBetrag As System.Windows.Forms.Label
    Friend WithEvents lblSummeBetrag As System.Windows.Forms.Label
    Friend WithEvents lblZwischenSummeWaehr As System.Windows.Forms.Label
    Friend WithEvents lblSummeWaehr As System.Windows.Forms.Label
    Friend WithEvents cmbFahrzeuge As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEntfernen As System.Windows.Forms.Button
    Friend WithEvents grpNeuerEintrag As System.Windows.Forms.GroupBox
    Friend WithEvents txtKraftstMenge As System.Windows.Forms.TextBox
    Friend WithEvents lblKraftstMenge As System.Windows.Forms.Label
    Friend WithEvents cmbKostenarten As System.Windows.Forms.ComboBox
    Friend WithEvents lblKostenart As System.Windows.Forms.Label
    Friend WithEvents cmdHinzufuegen As System.Windows.Forms.Button
    Friend WithEvents lblBetrag As System.Windows.Forms.Label
    Friend WithEvents lblBetragWaehr As System.Windows.Forms.Label
    Friend WithEvents lblKmStand As System.Windows.Forms.Label
    Friend WithEvents txtBemerkungen As System.Windows.Forms.TextBox
    Friend WithEvents lblBemerkungen As System.Windows.Forms.Label
    Friend WithEvents txtKmStand As System.Windows.Forms.TextBox
    Friend WithEvents txtBetrag As System.Windows.Forms.TextBox
    Friend WithEvents mnuTaschenrechner As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFahrtenbuch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAuswertung As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKaufen As System.Windows.Forms.MenuItem
    Friend WithEvents picLogoPrem As System.Windows.Forms.PictureBox
    Friend WithEvents stdKostenTabelle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Col_0 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Col_1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Col_2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Col_3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Col_4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents mnuWaehrungsrechner As System.Windows.Forms.MenuItem
    Friend WithEvents cmdAendern As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHaupt))
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuDatei = New System.Windows.Forms.MenuItem
        Me.mnuBeenden = New System.Windows.Forms.MenuItem
        Me.mnuExtras = New System.Windows.Forms.MenuItem
        Me.mnuFahrtenbuch = New System.Windows.Forms.MenuItem
        Me.mnuAuswertung = New System.Windows.Forms.MenuItem
        Me.mnuTaschenrechner = New System.Windows.Forms.MenuItem
        Me.mnuWaehrungsrechner = New System.Windows.Forms.MenuItem
        Me.mnuOptionen = New System.Windows.Forms.MenuItem
        Me.mnuKaufen = New System.Windows.Forms.MenuItem
        Me.mnuRegistrierung = New System.Windows.Forms.MenuItem
        Me.mnuFragezeichen = New System.Windows.Forms.MenuItem
        Me.mnuInfo = New System.Windows.Forms.MenuItem
        Me.mnuHilfe = New System.Windows.Forms.MenuItem
        Me.dtpDatum = New System.Windows.Forms.DateTimePicker
        Me.lblDatum = New System.Windows.Forms.Label
        Me.lblFahrzeug = New System.Windows.Forms.Label
        Me.cmbFahrzeuge = New System.Windows.Forms.ComboBox
        Me.cmdNeuesFzg = New System.Windows.Forms.Button
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.grdKosten = New System.Windows.Forms.DataGrid
        Me.stdKostenTabelle = New System.Windows.Forms.DataGridTableStyle
        Me.Col_0 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Col_1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Col_2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Col_3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Col_4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.lblZwischensumme = New System.Windows.Forms.Label
        Me.lblSumme = New System.Windows.Forms.Label
        Me.lblZwischenSummeBetrag = New System.Windows.Forms.Label
        Me.lblSummeBetrag = New System.Windows.Forms.Label
        Me.lblZwischenSummeWaehr = New System.Windows.Forms.Label
        Me.lblSummeWaehr = New System.Windows.Forms.Label
        Me.cmdEntfernen = New System.Windows.Forms.Button
        Me.grpNeuerEintrag = New System.Windows.Forms.GroupBox
        Me.lblBemerkungen = New System.Windows.Forms.Label
        Me.txtBemerkungen = New System.Windows.Forms.TextBox
        Me.lblBetragWaehr = New System.Windows.Forms.Label
        Me.txtBetrag = New System.Windows.Forms.TextBox
        Me.lblBetrag = New System.Windows.Forms.Label
        Me.cmdHinzufuegen = New System.Windows.Forms.Button
        Me.txtKraftstMenge = New System.Windows.Forms.TextBox
        Me.lblKraftstMenge = New System.Windows.Forms.Label
        Me.txtKmStand = New System.Windows.Forms.TextBox
        Me.lblKmStand = New System.Windows.Forms.Label
        Me.cmbKostenarten = New System.Windows.Forms.ComboBox
        Me.lblKostenart = New System.Windows.Forms.Label
        Me.picLogoPrem = New System.Windows.Forms.PictureBox
        Me.cmdAendern = New System.Windows.Forms.Button
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdKosten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNeuerEintrag.SuspendLayout()
        CType(Me.picLogoPrem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDatei, Me.mnuExtras, Me.mnuFragezeichen})
        '
        'mnuDatei
        '
        Me.mnuDatei.Index = 0
        Me.mnuDatei.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBeenden})
        Me.mnuDatei.Text = "Datei"
        '
        'mnuBeenden
        '
        Me.mnuBeenden.Index = 0
        Me.mnuBeenden.Text = "Beenden"
        '
        'mnuExtras
        '
        Me.mnuExtras.Index = 1
        Me.mnuExtras.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFahrtenbuch, Me.mnuAuswertung, Me.mnuTaschenrechner, Me.mnuWaehrungsrechner, Me.mnuOptionen, Me.mnuKaufen, Me.mnuRegistrierung})
        Me.mnuExtras.Text = "Extras"
        '
        'mnuFahrtenbuch
        '
        Me.mnuFahrtenbuch.Index = 0
        Me.mnuFahrtenbuch.Text = "Fahrtenbuch"
        '
        'mnuAuswertung
        '
        Me.mnuAuswertung.Index = 1
        Me.mnuAuswertung.Text = "Auswertung"
        '
        'mnuTaschenrechner
        '
        Me.mnuTaschenrechner.Index = 2
        Me.mnuTaschenrechner.Text = "Taschenrechner"
        '
        'mnuWaehrungsrechner
        '
        Me.mnuWaehrungsrechner.Index = 3
        Me.mnuWaehrungsrechner.Text = "Währungsrechner"
        '
        'mnuOptionen
        '
        Me.mnuOptionen.Index = 4
        Me.mnuOptionen.Text = "Optionen"
        '
        'mnuKaufen
        '
        Me.mnuKaufen.Index = 5
        Me.mnuKaufen.Text = "Vollversion anmelden / kaufen (2,95 €)"
        '
        'mnuRegistrierung
        '
        Me.mnuRegistrierung.Index = 6
        Me.mnuRegistrierung.Text = "Registrierung (via Internet)"
        '
        'mnuFragezeichen
        '
        Me.mnuFragezeichen.Index = 2
        Me.mnuFragezeichen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuInfo, Me.mnuHilfe})
        Me.mnuFragezeichen.Text = "?"
        '
        'mnuInfo
        '
        Me.mnuInfo.Index = 0
        Me.mnuInfo.Text = "Info..."
        '
        'mnuHilfe
        '
        Me.mnuHilfe.Index = 1
        Me.mnuHilfe.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHilfe.Text = "Hilfe"
        '
        'dtpDatum
        '
        Me.dtpDatum.Location = New System.Drawing.Point(98, 16)
        Me.dtpDatum.Name = "dtpDatum"
        Me.dtpDatum.Size = New System.Drawing.Size(184, 20)
        Me.dtpDatum.TabIndex = 0
        '
        'lblDatum
        '
        Me.lblDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatum.Location = New System.Drawing.Point(18, 19)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(75, 16)
        Me.lblDatum.TabIndex = 1
        Me.lblDatum.Text = "Datum"
        '
        'lblFahrzeug
        '
        Me.lblFahrzeug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFahrzeug.Location = New System.Drawing.Point(18, 62)
        Me.lblFahrzeug.Name = "lblFahrzeug"
        Me.lblFahrzeug.Size = New System.Drawing.Size(75, 16)
        Me.lblFahrzeug.TabIndex = 2
        Me.lblFahrzeug.Text = "Fahrzeug"
        '
        'cmbFahrzeuge
        '
        Me.cmbFahrzeuge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFahrzeuge.Location = New System.Drawing.Point(98, 62)
        Me.cmbFahrzeuge.Name = "cmbFahrzeuge"
        Me.cmbFahrzeuge.Size = New System.Drawing.Size(184, 21)
        Me.cmbFahrzeuge.TabIndex = 1
        '
        'cmdNeuesFzg
        '
        Me.cmdNeuesFzg.Location = New System.Drawing.Point(190, 94)
        Me.cmdNeuesFzg.Name = "cmdNeuesFzg"
        Me.cmdNeuesFzg.Size = New System.Drawing.Size(91, 24)
        Me.cmdNeuesFzg.TabIndex = 2
        Me.cmdNeuesFzg.Text = "neues Fzg..."
        '
        'picLogo
        '
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(329, 8)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(352, 112)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogo.TabIndex = 6
        Me.picLogo.TabStop = False
        '
        'grdKosten
        '
        Me.grdKosten.CaptionVisible = False
        Me.grdKosten.DataMember = ""
        Me.grdKosten.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdKosten.Location = New System.Drawing.Point(304, 149)
        Me.grdKosten.Name = "grdKosten"
        Me.grdKosten.ParentRowsVisible = False
        Me.grdKosten.ReadOnly = True
        Me.grdKosten.RowHeadersVisible = False
        Me.grdKosten.Size = New System.Drawing.Size(384, 235)
        Me.grdKosten.TabIndex = 7
        Me.grdKosten.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.stdKostenTabelle})
        Me.grdKosten.TabStop = False
        '
        'stdKostenTabelle
        '
        Me.stdKostenTabelle.DataGrid = Me.grdKosten
        Me.stdKostenTabelle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Col_0, Me.Col_1, Me.Col_2, Me.Col_3, Me.Col_4})
        Me.stdKostenTabelle.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.stdKostenTabelle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.stdKostenTabelle.MappingName = "KostenAnzeige"
        Me.stdKostenTabelle.ReadOnly = True
        Me.stdKostenTabelle.RowHeadersVisible = False
        '
        'Col_0
        '
        Me.Col_0.Format = ""
        Me.Col_0.FormatInfo = Nothing
        Me.Col_0.HeaderText = "Kostenart"
        Me.Col_0.MappingName = "Kostenart"
        Me.Col_0.ReadOnly = True
        Me.Col_0.Width = 75
        '
        'Col_1
        '
        Me.Col_1.Format = ""
        Me.Col_1.FormatInfo = Nothing
        Me.Col_1.HeaderText = "Datum"
        Me.Col_1.MappingName = "Datum"
        Me.Col_1.ReadOnly = True
        Me.Col_1.Width = 65
        '
        'Col_2
        '
        Me.Col_2.Format = ""
        Me.Col_2.FormatInfo = Nothing
        Me.Col_2.HeaderText = "Bemerkungen"
        Me.Col_2.MappingName = "Bemerkungen"
        Me.Col_2.ReadOnly = True
        Me.Col_2.Width = 98
        '
        'Col_3
        '
        Me.Col_3.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Col_3.Format = ""
        Me.Col_3.FormatInfo = Nothing
        Me.Col_3.HeaderText = "Betrag"
        Me.Col_3.MappingName = "Betrag"
        Me.Col_3.ReadOnly = True
        Me.Col_3.Width = 65
        '
        'Col_4
        '
        Me.Col_4.Format = ""
        Me.Col_4.FormatInfo = Nothing
        Me.Col_4.HeaderText = "Währung"
        Me.Col_4.MappingName = "Währung"
        Me.Col_4.ReadOnly = True
        Me.Col_4.Width = 65
        '
        'lblZwischensumme
        '
        Me.lblZwischensumme.Location = New System.Drawing.Point(464, 400)
        Me.lblZwischensumme.Name = "lblZwischensumme"
        Me.lblZwischensumme.Size = New System.Drawing.Size(104, 24)
        Me.lblZwischensumme.TabIndex = 8
        Me.lblZwischensumme.Text = "Zwischensumme:"
        '
        'lblSumme
        '
        Me.lblSumme.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumme.Location = New System.Drawing.Point(464, 434)
        Me.lblSumme.Name = "lblSumme"
        Me.lblSumme.Size = New System.Drawing.Size(104, 24)
        Me.lblSumme.TabIndex = 9
        Me.lblSumme.Text = "Summe:"
        '
        'lblZwischenSummeBetrag
        '
        Me.lblZwischenSummeBetrag.BackColor = System.Drawing.SystemColors.Window
        Me.lblZwischenSummeBetrag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZwischenSummeBetrag.Location = New System.Drawing.Point(576, 400)
        Me.lblZwischenSummeBetrag.Name = "lblZwischenSummeBetrag"
        Me.lblZwischenSummeBetrag.Size = New System.Drawing.Size(56, 16)
        Me.lblZwischenSummeBetrag.TabIndex = 10
        Me.lblZwischenSummeBetrag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSummeBetrag
        '
        Me.lblSummeBetrag.BackColor = System.Drawing.SystemColors.Window
        Me.lblSummeBetrag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSummeBetrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummeBetrag.Location = New System.Drawing.Point(576, 434)
        Me.lblSummeBetrag.Name = "lblSummeBetrag"
        Me.lblSummeBetrag.Size = New System.Drawing.Size(56, 16)
        Me.lblSummeBetrag.TabIndex = 11
        Me.lblSummeBetrag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZwischenSummeWaehr
        '
        Me.lblZwischenSummeWaehr.Location = New System.Drawing.Point(640, 400)
        Me.lblZwischenSummeWaehr.Name = "lblZwischenSummeWaehr"
        Me.lblZwischenSummeWaehr.Size = New System.Drawing.Size(48, 16)
        Me.lblZwischenSummeWaehr.TabIndex = 12
        Me.lblZwischenSummeWaehr.Text = "WAEHR"
        '
        'lblSummeWaehr
        '
        Me.lblSummeWaehr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummeWaehr.Location = New System.Drawing.Point(640, 434)
        Me.lblSummeWaehr.Name = "lblSummeWaehr"
        Me.lblSummeWaehr.Size = New System.Drawing.Size(56, 16)
        Me.lblSummeWaehr.TabIndex = 13
        Me.lblSummeWaehr.Text = "WAEHR"
        '
        'cmdEntfernen
        '
        Me.cmdEntfernen.Location = New System.Drawing.Point(304, 394)
        Me.cmdEntfernen.Name = "cmdEntfernen"
        Me.cmdEntfernen.Size = New System.Drawing.Size(96, 24)
        Me.cmdEntfernen.TabIndex = 8
        Me.cmdEntfernen.Text = "Entfernen"
        '
        'grpNeuerEintrag
        '
        Me.grpNeuerEintrag.Controls.Add(Me.lblBemerkungen)
        Me.grpNeuerEintrag.Controls.Add(Me.txtBemerkungen)
        Me.grpNeuerEintrag.Controls.Add(Me.lblBetragWaehr)
        Me.grpNeuerEintrag.Controls.Add(Me.txtBetrag)
        Me.grpNeuerEintrag.Controls.Add(Me.lblBetrag)
        Me.grpNeuerEintrag.Controls.Add(Me.cmdHinzufuegen)
        Me.grpNeuerEintrag.Controls.Add(Me.txtKraftstMenge)
        Me.grpNeuerEintrag.Controls.Add(Me.lblKraftstMenge)
        Me.grpNeuerEintrag.Controls.Add(Me.txtKmStand)
        Me.grpNeuerEintrag.Controls.Add(Me.lblKmStand)
        Me.grpNeuerEintrag.Controls.Add(Me.cmbKostenarten)
        Me.grpNeuerEintrag.Controls.Add(Me.lblKostenart)
        Me.grpNeuerEintrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpNeuerEintrag.Location = New System.Drawing.Point(8, 144)
        Me.grpNeuerEintrag.Name = "grpNeuerEintrag"
        Me.grpNeuerEintrag.Size = New System.Drawing.Size(272, 320)
        Me.grpNeuerEintrag.TabIndex = 3
        Me.grpNeuerEintrag.TabStop = False
        '
        'lblBemerkungen
        '
        Me.lblBemerkungen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBemerkungen.Location = New System.Drawing.Point(8, 288)
        Me.lblBemerkungen.Name = "lblBemerkungen"
        Me.lblBemerkungen.Size = New System.Drawing.Size(80, 16)
        Me.lblBemerkungen.TabIndex = 32
        Me.lblBemerkungen.Text = "Bemerkungen"
        Me.lblBemerkungen.Visible = False
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.AcceptsReturn = True
        Me.txtBemerkungen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBemerkungen.Location = New System.Drawing.Point(88, 288)
        Me.txtBemerkungen.Multiline = True
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.Size = New System.Drawing.Size(160, 24)
        Me.txtBemerkungen.TabIndex = 4
        Me.txtBemerkungen.Visible = False
        '
        'lblBetragWaehr
        '
        Me.lblBetragWaehr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBetragWaehr.Location = New System.Drawing.Point(180, 193)
        Me.lblBetragWaehr.Name = "lblBetragWaehr"
        Me.lblBetragWaehr.Size = New System.Drawing.Size(74, 16)
        Me.lblBetragWaehr.TabIndex = 30
        Me.lblBetragWaehr.Text = "WAEHR"
        '
        'txtBetrag
        '
        Me.txtBetrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBetrag.Location = New System.Drawing.Point(88, 189)
        Me.txtBetrag.Name = "txtBetrag"
        Me.txtBetrag.Size = New System.Drawing.Size(80, 20)
        Me.txtBetrag.TabIndex = 6
        Me.txtBetrag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBetrag
        '
        Me.lblBetrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBetrag.Location = New System.Drawing.Point(8, 192)
        Me.lblBetrag.Name = "lblBetrag"
        Me.lblBetrag.Size = New System.Drawing.Size(74, 16)
        Me.lblBetrag.TabIndex = 28
        Me.lblBetrag.Text = "Betrag"
        '
        'cmdHinzufuegen
        '
        Me.cmdHinzufuegen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHinzufuegen.Location = New System.Drawing.Point(152, 250)
        Me.cmdHinzufuegen.Name = "cmdHinzufuegen"
        Me.cmdHinzufuegen.Size = New System.Drawing.Size(96, 24)
        Me.cmdHinzufuegen.TabIndex = 7
        Me.cmdHinzufuegen.Text = "Hinzufügen"
        '
        'txtKraftstMenge
        '
        Me.txtKraftstMenge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKraftstMenge.Location = New System.Drawing.Point(88, 128)
        Me.txtKraftstMenge.Name = "txtKraftstMenge"
        Me.txtKraftstMenge.Size = New System.Drawing.Size(80, 20)
        Me.txtKraftstMenge.TabIndex = 5
        '
        'lblKraftstMenge
        '
        Me.lblKraftstMenge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKraftstMenge.Location = New System.Drawing.Point(8, 131)
        Me.lblKraftstMenge.Name = "lblKraftstMenge"
        Me.lblKraftstMenge.Size = New System.Drawing.Size(74, 16)
        Me.lblKraftstMenge.TabIndex = 25
        Me.lblKraftstMenge.Text = "Menge [l]"
        '
        'txtKmStand
        '
        Me.txtKmStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKmStand.Location = New System.Drawing.Point(88, 88)
        Me.txtKmStand.Name = "txtKmStand"
        Me.txtKmStand.Size = New System.Drawing.Size(80, 20)
        Me.txtKmStand.TabIndex = 4
        '
        'lblKmStand
        '
        Me.lblKmStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKmStand.Location = New System.Drawing.Point(8, 93)
        Me.lblKmStand.Name = "lblKmStand"
        Me.lblKmStand.Size = New System.Drawing.Size(74, 16)
        Me.lblKmStand.TabIndex = 23
        Me.lblKmStand.Text = "km Stand"
        '
        'cmbKostenarten
        '
        Me.cmbKostenarten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKostenarten.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbKostenarten.Location = New System.Drawing.Point(88, 32)
        Me.cmbKostenarten.Name = "cmbKostenarten"
        Me.cmbKostenarten.Size = New System.Drawing.Size(160, 21)
        Me.cmbKostenarten.TabIndex = 3
        '
        'lblKostenart
        '
        Me.lblKostenart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKostenart.Location = New System.Drawing.Point(8, 32)
        Me.lblKostenart.Name = "lblKostenart"
        Me.lblKostenart.Size = New System.Drawing.Size(72, 16)
        Me.lblKostenart.TabIndex = 22
        Me.lblKostenart.Text = "Kostenart"
        '
        'picLogoPrem
        '
        Me.picLogoPrem.Image = CType(resources.GetObject("picLogoPrem.Image"), System.Drawing.Image)
        Me.picLogoPrem.Location = New System.Drawing.Point(329, 8)
        Me.picLogoPrem.Name = "picLogoPrem"
        Me.picLogoPrem.Size = New System.Drawing.Size(352, 112)
        Me.picLogoPrem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogoPrem.TabIndex = 14
        Me.picLogoPrem.TabStop = False
        Me.picLogoPrem.Visible = False
        '
        'cmdAendern
        '
        Me.cmdAendern.Location = New System.Drawing.Point(304, 432)
        Me.cmdAendern.Name = "cmdAendern"
        Me.cmdAendern.Size = New System.Drawing.Size(96, 24)
        Me.cmdAendern.TabIndex = 15
        Me.cmdAendern.Text = "Ändern"
        '
        'frmHaupt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(694, 471)
        Me.Controls.Add(Me.cmdAendern)
        Me.Controls.Add(Me.picLogoPrem)
        Me.Controls.Add(Me.grpNeuerEintrag)
        Me.Controls.Add(Me.cmdEntfernen)
        Me.Controls.Add(Me.lblSummeWaehr)
        Me.Controls.Add(Me.lblZwischenSummeWaehr)
        Me.Controls.Add(Me.lblSummeBetrag)
        Me.Controls.Add(Me.lblZwischenSummeBetrag)
        Me.Controls.Add(Me.lblSumme)
        Me.Controls.Add(Me.lblZwischensumme)
        Me.Controls.Add(Me.grdKosten)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.cmdNeuesFzg)
        Me.Controls.Add(Me.cmbFahrzeuge)
        Me.Controls.Add(Me.lblFahrzeug)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.dtpDatum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMain
        Me.Name = "frmHaupt"
        Me.Text = "CarOrganizer 1.1"
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdKosten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNeuerEintrag.ResumeLayout(False)
        Me.grpNeuerEintrag.PerformLayout()
        CType(Me.picLogoPrem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
