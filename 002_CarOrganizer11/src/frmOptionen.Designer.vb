Partial Public Class frmOptionen
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents tabAllgemein As System.Windows.Forms.TabPage
    Friend WithEvents tabWaehrung As System.Windows.Forms.TabPage
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents tabOptionen As System.Windows.Forms.TabControl
    Friend WithEvents tabFahrzeuge As System.Windows.Forms.TabPage
    Friend WithEvents cmbSprache As System.Windows.Forms.ComboBox
    Friend WithEvents lblSprache As System.Windows.Forms.Label
    Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Friend WithEvents grpNeuesFzg As System.Windows.Forms.GroupBox
    Friend WithEvents lblFzgName As System.Windows.Forms.Label
    Friend WithEvents txtFzgName As System.Windows.Forms.TextBox
    Friend WithEvents rdbBenzin As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDiesel As System.Windows.Forms.RadioButton
    Friend WithEvents lblKmStand As System.Windows.Forms.Label
    Friend WithEvents txtKmStand As System.Windows.Forms.TextBox
    Friend WithEvents lblBaujahr As System.Windows.Forms.Label
    Friend WithEvents cmdFzgHinzufuegen As System.Windows.Forms.Button
    Friend WithEvents cmbBaujahr As System.Windows.Forms.ComboBox
    Friend WithEvents lblKraftstoff As System.Windows.Forms.Label
    Friend WithEvents lstFzg As System.Windows.Forms.ListBox
    Friend WithEvents cmdFzgEntfernen As System.Windows.Forms.Button
    Friend WithEvents grpWaehr As System.Windows.Forms.GroupBox
    Friend WithEvents lnkKurse As System.Windows.Forms.LinkLabel
    Friend WithEvents lstWaehrungen As System.Windows.Forms.ListBox
    Friend WithEvents lblWaehrFaktor As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtWaehrFaktor As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblWaehrUmrFakt As System.Windows.Forms.Label
    Friend WithEvents txtWaehrName As System.Windows.Forms.TextBox
    Friend WithEvents lblWaehrName As System.Windows.Forms.Label
    Friend WithEvents lblStandardWaehr As System.Windows.Forms.Label
    Friend WithEvents cmdWaehrEntfernen As System.Windows.Forms.Button
    Friend WithEvents cmdWaehrHinzfuegen As System.Windows.Forms.Button
    Friend WithEvents cmbStdWaehr As System.Windows.Forms.ComboBox
    Friend WithEvents cmdFzgBearbeiten As System.Windows.Forms.Button
    Friend WithEvents lblFzgDaten As System.Windows.Forms.Label
    Friend WithEvents grpBemerkungen As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBemLoeschen As System.Windows.Forms.Button
    Friend WithEvents chkHinweise As System.Windows.Forms.CheckBox
    Friend WithEvents chkBemSpeichern As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptionen))
        Me.tabOptionen = New System.Windows.Forms.TabControl()
        Me.tabFahrzeuge = New System.Windows.Forms.TabPage()
        Me.lblFzgDaten = New System.Windows.Forms.Label()
        Me.cmdFzgBearbeiten = New System.Windows.Forms.Button()
        Me.cmdFzgEntfernen = New System.Windows.Forms.Button()
        Me.lstFzg = New System.Windows.Forms.ListBox()
        Me.grpNeuesFzg = New System.Windows.Forms.GroupBox()
        Me.cmbBaujahr = New System.Windows.Forms.ComboBox()
        Me.cmdFzgHinzufuegen = New System.Windows.Forms.Button()
        Me.lblBaujahr = New System.Windows.Forms.Label()
        Me.txtKmStand = New System.Windows.Forms.TextBox()
        Me.lblKmStand = New System.Windows.Forms.Label()
        Me.rdbDiesel = New System.Windows.Forms.RadioButton()
        Me.rdbBenzin = New System.Windows.Forms.RadioButton()
        Me.lblKraftstoff = New System.Windows.Forms.Label()
        Me.txtFzgName = New System.Windows.Forms.TextBox()
        Me.lblFzgName = New System.Windows.Forms.Label()
        Me.tabWaehrung = New System.Windows.Forms.TabPage()
        Me.grpWaehr = New System.Windows.Forms.GroupBox()
        Me.lnkKurse = New System.Windows.Forms.LinkLabel()
        Me.lstWaehrungen = New System.Windows.Forms.ListBox()
        Me.lblWaehrFaktor = New System.Windows.Forms.Label()
        Me.cmdWaehrEntfernen = New System.Windows.Forms.Button()
        Me.cmdWaehrHinzfuegen = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtWaehrFaktor = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblWaehrUmrFakt = New System.Windows.Forms.Label()
        Me.txtWaehrName = New System.Windows.Forms.TextBox()
        Me.lblWaehrName = New System.Windows.Forms.Label()
        Me.cmbStdWaehr = New System.Windows.Forms.ComboBox()
        Me.lblStandardWaehr = New System.Windows.Forms.Label()
        Me.tabAllgemein = New System.Windows.Forms.TabPage()
        Me.grpBemerkungen = New System.Windows.Forms.GroupBox()
        Me.chkBemSpeichern = New System.Windows.Forms.CheckBox()
        Me.cmdBemLoeschen = New System.Windows.Forms.Button()
        Me.chkHinweise = New System.Windows.Forms.CheckBox()
        Me.lblSprache = New System.Windows.Forms.Label()
        Me.cmbSprache = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.tabOptionen.SuspendLayout()
        Me.tabFahrzeuge.SuspendLayout()
        Me.grpNeuesFzg.SuspendLayout()
        Me.tabWaehrung.SuspendLayout()
        Me.grpWaehr.SuspendLayout()
        Me.tabAllgemein.SuspendLayout()
        Me.grpBemerkungen.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOptionen
        '
        Me.tabOptionen.Controls.Add(Me.tabFahrzeuge)
        Me.tabOptionen.Controls.Add(Me.tabWaehrung)
        Me.tabOptionen.Controls.Add(Me.tabAllgemein)
        Me.tabOptionen.Location = New System.Drawing.Point(8, 8)
        Me.tabOptionen.Name = "tabOptionen"
        Me.tabOptionen.SelectedIndex = 0
        Me.tabOptionen.Size = New System.Drawing.Size(496, 280)
        Me.tabOptionen.TabIndex = 0
        '
        'tabFahrzeuge
        '
        Me.tabFahrzeuge.Controls.Add(Me.lblFzgDaten)
        Me.tabFahrzeuge.Controls.Add(Me.cmdFzgBearbeiten)
        Me.tabFahrzeuge.Controls.Add(Me.cmdFzgEntfernen)
        Me.tabFahrzeuge.Controls.Add(Me.lstFzg)
        Me.tabFahrzeuge.Controls.Add(Me.grpNeuesFzg)
        Me.tabFahrzeuge.Location = New System.Drawing.Point(4, 22)
        Me.tabFahrzeuge.Name = "tabFahrzeuge"
        Me.tabFahrzeuge.Size = New System.Drawing.Size(488, 254)
        Me.tabFahrzeuge.TabIndex = 2
        Me.tabFahrzeuge.Text = "Fahrzeuge"
        '
        'lblFzgDaten
        '
        Me.lblFzgDaten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFzgDaten.Location = New System.Drawing.Point(256, 136)
        Me.lblFzgDaten.Name = "lblFzgDaten"
        Me.lblFzgDaten.Size = New System.Drawing.Size(224, 56)
        Me.lblFzgDaten.TabIndex = 7
        '
        'cmdFzgBearbeiten
        '
        Me.cmdFzgBearbeiten.Location = New System.Drawing.Point(312, 208)
        Me.cmdFzgBearbeiten.Name = "cmdFzgBearbeiten"
        Me.cmdFzgBearbeiten.Size = New System.Drawing.Size(80, 24)
        Me.cmdFzgBearbeiten.TabIndex = 6
        Me.cmdFzgBearbeiten.Text = "Bearbeiten"
        '
        'cmdFzgEntfernen
        '
        Me.cmdFzgEntfernen.Location = New System.Drawing.Point(400, 208)
        Me.cmdFzgEntfernen.Name = "cmdFzgEntfernen"
        Me.cmdFzgEntfernen.Size = New System.Drawing.Size(80, 24)
        Me.cmdFzgEntfernen.TabIndex = 5
        Me.cmdFzgEntfernen.Text = "Entfernen"
        '
        'lstFzg
        '
        Me.lstFzg.Location = New System.Drawing.Point(256, 21)
        Me.lstFzg.Name = "lstFzg"
        Me.lstFzg.Size = New System.Drawing.Size(224, 95)
        Me.lstFzg.TabIndex = 1
        '
        'grpNeuesFzg
        '
        Me.grpNeuesFzg.Controls.Add(Me.cmbBaujahr)
        Me.grpNeuesFzg.Controls.Add(Me.cmdFzgHinzufuegen)
        Me.grpNeuesFzg.Controls.Add(Me.lblBaujahr)
        Me.grpNeuesFzg.Controls.Add(Me.txtKmStand)
        Me.grpNeuesFzg.Controls.Add(Me.lblKmStand)
        Me.grpNeuesFzg.Controls.Add(Me.rdbDiesel)
        Me.grpNeuesFzg.Controls.Add(Me.rdbBenzin)
        Me.grpNeuesFzg.Controls.Add(Me.lblKraftstoff)
        Me.grpNeuesFzg.Controls.Add(Me.txtFzgName)
        Me.grpNeuesFzg.Controls.Add(Me.lblFzgName)
        Me.grpNeuesFzg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpNeuesFzg.Location = New System.Drawing.Point(8, 16)
        Me.grpNeuesFzg.Name = "grpNeuesFzg"
        Me.grpNeuesFzg.Size = New System.Drawing.Size(240, 232)
        Me.grpNeuesFzg.TabIndex = 0
        Me.grpNeuesFzg.TabStop = False
        Me.grpNeuesFzg.Text = "Neues Fahrzeug"
        '
        'cmbBaujahr
        '
        Me.cmbBaujahr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBaujahr.Location = New System.Drawing.Point(96, 152)
        Me.cmbBaujahr.Name = "cmbBaujahr"
        Me.cmbBaujahr.Size = New System.Drawing.Size(128, 21)
        Me.cmbBaujahr.TabIndex = 3
        '
        'cmdFzgHinzufuegen
        '
        Me.cmdFzgHinzufuegen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFzgHinzufuegen.Location = New System.Drawing.Point(144, 192)
        Me.cmdFzgHinzufuegen.Name = "cmdFzgHinzufuegen"
        Me.cmdFzgHinzufuegen.Size = New System.Drawing.Size(80, 24)
        Me.cmdFzgHinzufuegen.TabIndex = 4
        Me.cmdFzgHinzufuegen.Text = "Hinzufügen"
        '
        'lblBaujahr
        '
        Me.lblBaujahr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBaujahr.Location = New System.Drawing.Point(10, 152)
        Me.lblBaujahr.Name = "lblBaujahr"
        Me.lblBaujahr.Size = New System.Drawing.Size(64, 40)
        Me.lblBaujahr.TabIndex = 7
        Me.lblBaujahr.Text = "Baujahr"
        '
        'txtKmStand
        '
        Me.txtKmStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKmStand.Location = New System.Drawing.Point(96, 116)
        Me.txtKmStand.Name = "txtKmStand"
        Me.txtKmStand.Size = New System.Drawing.Size(128, 20)
        Me.txtKmStand.TabIndex = 2
        Me.txtKmStand.Text = ""
        '
        'lblKmStand
        '
        Me.lblKmStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKmStand.Location = New System.Drawing.Point(10, 120)
        Me.lblKmStand.Name = "lblKmStand"
        Me.lblKmStand.Size = New System.Drawing.Size(78, 16)
        Me.lblKmStand.TabIndex = 5
        Me.lblKmStand.Text = "km Stand"
        '
        'rdbDiesel
        '
        Me.rdbDiesel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbDiesel.Location = New System.Drawing.Point(96, 75)
        Me.rdbDiesel.Name = "rdbDiesel"
        Me.rdbDiesel.Size = New System.Drawing.Size(128, 21)
        Me.rdbDiesel.TabIndex = 1
        Me.rdbDiesel.Text = "Diesel"
        '
        'rdbBenzin
        '
        Me.rdbBenzin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbBenzin.Location = New System.Drawing.Point(96, 52)
        Me.rdbBenzin.Name = "rdbBenzin"
        Me.rdbBenzin.Size = New System.Drawing.Size(128, 21)
        Me.rdbBenzin.TabIndex = 1
        Me.rdbBenzin.Text = "Benzin"
        '
        'lblKraftstoff
        '
        Me.lblKraftstoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKraftstoff.Location = New System.Drawing.Point(9, 56)
        Me.lblKraftstoff.Name = "lblKraftstoff"
        Me.lblKraftstoff.Size = New System.Drawing.Size(64, 16)
        Me.lblKraftstoff.TabIndex = 2
        Me.lblKraftstoff.Text = "Kraftstoff"
        '
        'txtFzgName
        '
        Me.txtFzgName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFzgName.Location = New System.Drawing.Point(96, 24)
        Me.txtFzgName.Name = "txtFzgName"
        Me.txtFzgName.Size = New System.Drawing.Size(128, 20)
        Me.txtFzgName.TabIndex = 0
        Me.txtFzgName.Text = ""
        '
        'lblFzgName
        '
        Me.lblFzgName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFzgName.Location = New System.Drawing.Point(9, 28)
        Me.lblFzgName.Name = "lblFzgName"
        Me.lblFzgName.Size = New System.Drawing.Size(64, 16)
        Me.lblFzgName.TabIndex = 0
        Me.lblFzgName.Text = "Name"
        '
        'tabWaehrung
        '
        Me.tabWaehrung.Controls.Add(Me.grpWaehr)
        Me.tabWaehrung.Controls.Add(Me.cmbStdWaehr)
        Me.tabWaehrung.Controls.Add(Me.lblStandardWaehr)
        Me.tabWaehrung.Location = New System.Drawing.Point(4, 22)
        Me.tabWaehrung.Name = "tabWaehrung"
        Me.tabWaehrung.Size = New System.Drawing.Size(488, 254)
        Me.tabWaehrung.TabIndex = 1
        Me.tabWaehrung.Text = "Währung"
        '
        'grpWaehr
        '
        Me.grpWaehr.Controls.Add(Me.lnkKurse)
        Me.grpWaehr.Controls.Add(Me.lstWaehrungen)
        Me.grpWaehr.Controls.Add(Me.lblWaehrFaktor)
        Me.grpWaehr.Controls.Add(Me.cmdWaehrEntfernen)
        Me.grpWaehr.Controls.Add(Me.cmdWaehrHinzfuegen)
        Me.grpWaehr.Controls.Add(Me.Label8)
        Me.grpWaehr.Controls.Add(Me.txtWaehrFaktor)
        Me.grpWaehr.Controls.Add(Me.Label7)
        Me.grpWaehr.Controls.Add(Me.lblWaehrUmrFakt)
        Me.grpWaehr.Controls.Add(Me.txtWaehrName)
        Me.grpWaehr.Controls.Add(Me.lblWaehrName)
        Me.grpWaehr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpWaehr.Location = New System.Drawing.Point(8, 64)
        Me.grpWaehr.Name = "grpWaehr"
        Me.grpWaehr.Size = New System.Drawing.Size(464, 184)
        Me.grpWaehr.TabIndex = 1
        Me.grpWaehr.TabStop = False
        Me.grpWaehr.Text = "Währung hinzufügen / entfernen"
        '
        'lnkKurse
        '
        Me.lnkKurse.Location = New System.Drawing.Point(264, 144)
        Me.lnkKurse.Name = "lnkKurse"
        Me.lnkKurse.Size = New System.Drawing.Size(176, 32)
        Me.lnkKurse.TabIndex = 117
        Me.lnkKurse.TabStop = True
        Me.lnkKurse.Text = "aktuelle Umrechnungskurse aus dem Internet (www.google.de)"
        '
        'lstWaehrungen
        '
        Me.lstWaehrungen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstWaehrungen.Location = New System.Drawing.Point(264, 32)
        Me.lstWaehrungen.Name = "lstWaehrungen"
        Me.lstWaehrungen.Size = New System.Drawing.Size(160, 56)
        Me.lstWaehrungen.TabIndex = 5
        '
        'lblWaehrFaktor
        '
        Me.lblWaehrFaktor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWaehrFaktor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaehrFaktor.Location = New System.Drawing.Point(264, 96)
        Me.lblWaehrFaktor.Name = "lblWaehrFaktor"
        Me.lblWaehrFaktor.Size = New System.Drawing.Size(160, 24)
        Me.lblWaehrFaktor.TabIndex = 9
        '
        'cmdWaehrEntfernen
        '
        Me.cmdWaehrEntfernen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWaehrEntfernen.Location = New System.Drawing.Point(128, 128)
        Me.cmdWaehrEntfernen.Name = "cmdWaehrEntfernen"
        Me.cmdWaehrEntfernen.Size = New System.Drawing.Size(80, 24)
        Me.cmdWaehrEntfernen.TabIndex = 6
        Me.cmdWaehrEntfernen.Text = "&Entfernen"
        '
        'cmdWaehrHinzfuegen
        '
        Me.cmdWaehrHinzfuegen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWaehrHinzfuegen.Location = New System.Drawing.Point(128, 96)
        Me.cmdWaehrHinzfuegen.Name = "cmdWaehrHinzfuegen"
        Me.cmdWaehrHinzfuegen.Size = New System.Drawing.Size(80, 24)
        Me.cmdWaehrHinzfuegen.TabIndex = 4
        Me.cmdWaehrHinzfuegen.Text = "&Hinzufügen"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(208, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 24)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "EUR)"
        '
        'txtWaehrFaktor
        '
        Me.txtWaehrFaktor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWaehrFaktor.Location = New System.Drawing.Point(144, 67)
        Me.txtWaehrFaktor.Name = "txtWaehrFaktor"
        Me.txtWaehrFaktor.Size = New System.Drawing.Size(64, 20)
        Me.txtWaehrFaktor.TabIndex = 3
        Me.txtWaehrFaktor.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(128, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 24)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "(="
        '
        'lblWaehrUmrFakt
        '
        Me.lblWaehrUmrFakt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaehrUmrFakt.Location = New System.Drawing.Point(8, 67)
        Me.lblWaehrUmrFakt.Name = "lblWaehrUmrFakt"
        Me.lblWaehrUmrFakt.Size = New System.Drawing.Size(120, 24)
        Me.lblWaehrUmrFakt.TabIndex = 2
        Me.lblWaehrUmrFakt.Text = "Umrechnungsfaktor"
        '
        'txtWaehrName
        '
        Me.txtWaehrName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWaehrName.Location = New System.Drawing.Point(144, 32)
        Me.txtWaehrName.Name = "txtWaehrName"
        Me.txtWaehrName.Size = New System.Drawing.Size(64, 20)
        Me.txtWaehrName.TabIndex = 2
        Me.txtWaehrName.Text = ""
        '
        'lblWaehrName
        '
        Me.lblWaehrName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaehrName.Location = New System.Drawing.Point(8, 33)
        Me.lblWaehrName.Name = "lblWaehrName"
        Me.lblWaehrName.Size = New System.Drawing.Size(120, 24)
        Me.lblWaehrName.TabIndex = 0
        Me.lblWaehrName.Text = "Name (Kurzzeichen)"
        '
        'cmbStdWaehr
        '
        Me.cmbStdWaehr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStdWaehr.Location = New System.Drawing.Point(152, 24)
        Me.cmbStdWaehr.Name = "cmbStdWaehr"
        Me.cmbStdWaehr.Size = New System.Drawing.Size(80, 21)
        Me.cmbStdWaehr.TabIndex = 0
        '
        'lblStandardWaehr
        '
        Me.lblStandardWaehr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandardWaehr.Location = New System.Drawing.Point(16, 27)
        Me.lblStandardWaehr.Name = "lblStandardWaehr"
        Me.lblStandardWaehr.Size = New System.Drawing.Size(104, 16)
        Me.lblStandardWaehr.TabIndex = 3
        Me.lblStandardWaehr.Text = "Standardwährung"
        '
        'tabAllgemein
        '
        Me.tabAllgemein.Controls.Add(Me.grpBemerkungen)
        Me.tabAllgemein.Controls.Add(Me.lblSprache)
        Me.tabAllgemein.Controls.Add(Me.cmbSprache)
        Me.tabAllgemein.Location = New System.Drawing.Point(4, 22)
        Me.tabAllgemein.Name = "tabAllgemein"
        Me.tabAllgemein.Size = New System.Drawing.Size(488, 254)
        Me.tabAllgemein.TabIndex = 0
        Me.tabAllgemein.Text = "Allgemein"
        '
        'grpBemerkungen
        '
        Me.grpBemerkungen.Controls.Add(Me.chkBemSpeichern)
        Me.grpBemerkungen.Controls.Add(Me.cmdBemLoeschen)
        Me.grpBemerkungen.Controls.Add(Me.chkHinweise)
        Me.grpBemerkungen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBemerkungen.Location = New System.Drawing.Point(8, 64)
        Me.grpBemerkungen.Name = "grpBemerkungen"
        Me.grpBemerkungen.Size = New System.Drawing.Size(472, 88)
        Me.grpBemerkungen.TabIndex = 6
        Me.grpBemerkungen.TabStop = False
        Me.grpBemerkungen.Text = "Bemerkungen"
        '
        'chkBemSpeichern
        '
        Me.chkBemSpeichern.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBemSpeichern.Location = New System.Drawing.Point(16, 24)
        Me.chkBemSpeichern.Name = "chkBemSpeichern"
        Me.chkBemSpeichern.Size = New System.Drawing.Size(328, 24)
        Me.chkBemSpeichern.TabIndex = 9
        Me.chkBemSpeichern.Text = "Bemerkungen automatisch speichern"
        '
        'cmdBemLoeschen
        '
        Me.cmdBemLoeschen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBemLoeschen.Location = New System.Drawing.Point(365, 20)
        Me.cmdBemLoeschen.Name = "cmdBemLoeschen"
        Me.cmdBemLoeschen.Size = New System.Drawing.Size(96, 24)
        Me.cmdBemLoeschen.TabIndex = 8
        Me.cmdBemLoeschen.Text = "Historie löschen"
        '
        'chkHinweise
        '
        Me.chkHinweise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHinweise.Location = New System.Drawing.Point(16, 56)
        Me.chkHinweise.Name = "chkHinweise"
        Me.chkHinweise.Size = New System.Drawing.Size(440, 16)
        Me.chkHinweise.TabIndex = 6
        Me.chkHinweise.Text = "Hinweise beim Starten anzeigen"
        '
        'lblSprache
        '
        Me.lblSprache.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSprache.Location = New System.Drawing.Point(17, 26)
        Me.lblSprache.Name = "lblSprache"
        Me.lblSprache.Size = New System.Drawing.Size(80, 16)
        Me.lblSprache.TabIndex = 1
        Me.lblSprache.Text = "Sprache"
        '
        'cmbSprache
        '
        Me.cmbSprache.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSprache.Location = New System.Drawing.Point(128, 24)
        Me.cmbSprache.Name = "cmbSprache"
        Me.cmbSprache.Size = New System.Drawing.Size(136, 21)
        Me.cmbSprache.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(408, 296)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 24)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Location = New System.Drawing.Point(304, 296)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(88, 24)
        Me.cmdAbbrechen.TabIndex = 1
        Me.cmdAbbrechen.Text = "Abbrechen"
        '
        'frmOptionen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(510, 324)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabOptionen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOptionen"
        Me.Text = "Optionen"
        Me.TopMost = True
        Me.tabOptionen.ResumeLayout(False)
        Me.tabFahrzeuge.ResumeLayout(False)
        Me.grpNeuesFzg.ResumeLayout(False)
        Me.tabWaehrung.ResumeLayout(False)
        Me.grpWaehr.ResumeLayout(False)
        Me.tabAllgemein.ResumeLayout(False)
        Me.grpBemerkungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
