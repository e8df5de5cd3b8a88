Partial Class frmAuswertungOptionen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAuswertungOptionen))
        Me.dlgColAusw = New System.Windows.Forms.ColorDialog()
        Me.grpKraftst = New System.Windows.Forms.GroupBox()
        Me.grpGesamt = New System.Windows.Forms.GroupBox()
        Me.lblHintergrFarbe = New System.Windows.Forms.Label()
        Me.lblHintergrFarbeWert = New System.Windows.Forms.Label()
        Me.cmdHintergrFarbe = New System.Windows.Forms.Button()
        Me.lblDiagrFarbenKraftst = New System.Windows.Forms.Label()
        Me.lblDiagrFarbenKraftst_01 = New System.Windows.Forms.Label()
        Me.cmdDiagrFarbenKraftst_01 = New System.Windows.Forms.Button()
        Me.lblVerbrauch = New System.Windows.Forms.Label()
        Me.lblLinien = New System.Windows.Forms.Label()
        Me.lblLinienFarben_01 = New System.Windows.Forms.Label()
        Me.cmdLinienFarben_01 = New System.Windows.Forms.Button()
        Me.lblKraftstKost = New System.Windows.Forms.Label()
        Me.lblLinienFarben_02 = New System.Windows.Forms.Label()
        Me.cmdLinienFarben_02 = New System.Windows.Forms.Button()
        Me.lblMittelwert = New System.Windows.Forms.Label()
        Me.chkWerteAnz = New System.Windows.Forms.CheckBox()
        Me.lblHintergrFarbeGesamt = New System.Windows.Forms.Label()
        Me.lblHintergrFarbeGesamtWert = New System.Windows.Forms.Label()
        Me.cmdHintergrFarbeGesamt = New System.Windows.Forms.Button()
        Me.lblDiagrFarben = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_01 = New System.Windows.Forms.Label()
        Me.cmdDiagrFarben_01 = New System.Windows.Forms.Button()
        Me.lblTanken = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_02 = New System.Windows.Forms.Label()
        Me.cmdDiagrFarben_02 = New System.Windows.Forms.Button()
        Me.lblService = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_03 = New System.Windows.Forms.Label()
        Me.cmdDiagrFarben_03 = New System.Windows.Forms.Button()
        Me.lblFixeKosten = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_04 = New System.Windows.Forms.Label()
        Me.cmdDiagrFarben_04 = New System.Windows.Forms.Button()
        Me.lblSonstiges = New System.Windows.Forms.Label()
        Me.chkWerteAnzGesamt = New System.Windows.Forms.CheckBox()
        Me.rdbKreisdiagramm = New System.Windows.Forms.RadioButton()
        Me.rdbSaeulendiagramm = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.grpKraftst.SuspendLayout()
        Me.grpGesamt.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpKraftst
        '
        Me.grpKraftst.Controls.Add(Me.chkWerteAnz)
        Me.grpKraftst.Controls.Add(Me.lblMittelwert)
        Me.grpKraftst.Controls.Add(Me.cmdLinienFarben_02)
        Me.grpKraftst.Controls.Add(Me.lblLinienFarben_02)
        Me.grpKraftst.Controls.Add(Me.lblKraftstKost)
        Me.grpKraftst.Controls.Add(Me.cmdLinienFarben_01)
        Me.grpKraftst.Controls.Add(Me.lblLinienFarben_01)
        Me.grpKraftst.Controls.Add(Me.lblLinien)
        Me.grpKraftst.Controls.Add(Me.lblVerbrauch)
        Me.grpKraftst.Controls.Add(Me.cmdDiagrFarbenKraftst_01)
        Me.grpKraftst.Controls.Add(Me.lblDiagrFarbenKraftst_01)
        Me.grpKraftst.Controls.Add(Me.lblDiagrFarbenKraftst)
        Me.grpKraftst.Controls.Add(Me.cmdHintergrFarbe)
        Me.grpKraftst.Controls.Add(Me.lblHintergrFarbeWert)
        Me.grpKraftst.Controls.Add(Me.lblHintergrFarbe)
        Me.grpKraftst.Location = New System.Drawing.Point(8, 8)
        Me.grpKraftst.Name = "grpKraftst"
        Me.grpKraftst.Size = New System.Drawing.Size(328, 284)
        Me.grpKraftst.TabIndex = 0
        Me.grpKraftst.TabStop = False
        Me.grpKraftst.Text = "Kraftstoffverbrauch"
        '
        'grpGesamt
        '
        Me.grpGesamt.Controls.Add(Me.rdbSaeulendiagramm)
        Me.grpGesamt.Controls.Add(Me.rdbKreisdiagramm)
        Me.grpGesamt.Controls.Add(Me.chkWerteAnzGesamt)
        Me.grpGesamt.Controls.Add(Me.lblSonstiges)
        Me.grpGesamt.Controls.Add(Me.cmdDiagrFarben_04)
        Me.grpGesamt.Controls.Add(Me.lblDiagrFarben_04)
        Me.grpGesamt.Controls.Add(Me.lblFixeKosten)
        Me.grpGesamt.Controls.Add(Me.cmdDiagrFarben_03)
        Me.grpGesamt.Controls.Add(Me.lblDiagrFarben_03)
        Me.grpGesamt.Controls.Add(Me.lblService)
        Me.grpGesamt.Controls.Add(Me.cmdDiagrFarben_02)
        Me.grpGesamt.Controls.Add(Me.lblDiagrFarben_02)
        Me.grpGesamt.Controls.Add(Me.lblTanken)
        Me.grpGesamt.Controls.Add(Me.cmdDiagrFarben_01)
        Me.grpGesamt.Controls.Add(Me.lblDiagrFarben_01)
        Me.grpGesamt.Controls.Add(Me.lblDiagrFarben)
        Me.grpGesamt.Controls.Add(Me.cmdHintergrFarbeGesamt)
        Me.grpGesamt.Controls.Add(Me.lblHintergrFarbeGesamtWert)
        Me.grpGesamt.Controls.Add(Me.lblHintergrFarbeGesamt)
        Me.grpGesamt.Location = New System.Drawing.Point(344, 8)
        Me.grpGesamt.Name = "grpGesamt"
        Me.grpGesamt.Size = New System.Drawing.Size(328, 284)
        Me.grpGesamt.TabIndex = 1
        Me.grpGesamt.TabStop = False
        Me.grpGesamt.Text = "Gesamtübersicht"
        '
        'lblHintergrFarbe
        '
        Me.lblHintergrFarbe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHintergrFarbe.Location = New System.Drawing.Point(8, 30)
        Me.lblHintergrFarbe.Name = "lblHintergrFarbe"
        Me.lblHintergrFarbe.Size = New System.Drawing.Size(96, 16)
        Me.lblHintergrFarbe.TabIndex = 10
        Me.lblHintergrFarbe.Text = "Hintergrundfarbe"
        '
        'lblHintergrFarbeWert
        '
        Me.lblHintergrFarbeWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHintergrFarbeWert.Location = New System.Drawing.Point(112, 27)
        Me.lblHintergrFarbeWert.Name = "lblHintergrFarbeWert"
        Me.lblHintergrFarbeWert.Size = New System.Drawing.Size(40, 21)
        Me.lblHintergrFarbeWert.TabIndex = 11
        '
        'cmdHintergrFarbe
        '
        Me.cmdHintergrFarbe.Location = New System.Drawing.Point(176, 26)
        Me.cmdHintergrFarbe.Name = "cmdHintergrFarbe"
        Me.cmdHintergrFarbe.Size = New System.Drawing.Size(32, 24)
        Me.cmdHintergrFarbe.TabIndex = 0
        Me.cmdHintergrFarbe.Text = "..."
        '
        'lblDiagrFarbenKraftst
        '
        Me.lblDiagrFarbenKraftst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagrFarbenKraftst.Location = New System.Drawing.Point(8, 74)
        Me.lblDiagrFarbenKraftst.Name = "lblDiagrFarbenKraftst"
        Me.lblDiagrFarbenKraftst.Size = New System.Drawing.Size(96, 16)
        Me.lblDiagrFarbenKraftst.TabIndex = 12
        Me.lblDiagrFarbenKraftst.Text = "Diagrammfarbe"
        '
        'lblDiagrFarbenKraftst_01
        '
        Me.lblDiagrFarbenKraftst_01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarbenKraftst_01.Location = New System.Drawing.Point(112, 71)
        Me.lblDiagrFarbenKraftst_01.Name = "lblDiagrFarbenKraftst_01"
        Me.lblDiagrFarbenKraftst_01.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarbenKraftst_01.TabIndex = 13
        '
        'cmdDiagrFarbenKraftst_01
        '
        Me.cmdDiagrFarbenKraftst_01.Location = New System.Drawing.Point(176, 70)
        Me.cmdDiagrFarbenKraftst_01.Name = "cmdDiagrFarbenKraftst_01"
        Me.cmdDiagrFarbenKraftst_01.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarbenKraftst_01.TabIndex = 1
        Me.cmdDiagrFarbenKraftst_01.Text = "..."
        '
        'lblVerbrauch
        '
        Me.lblVerbrauch.Location = New System.Drawing.Point(224, 74)
        Me.lblVerbrauch.Name = "lblVerbrauch"
        Me.lblVerbrauch.Size = New System.Drawing.Size(96, 16)
        Me.lblVerbrauch.TabIndex = 14
        Me.lblVerbrauch.Text = "Verbrauch"
        '
        'lblLinien
        '
        Me.lblLinien.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinien.Location = New System.Drawing.Point(8, 120)
        Me.lblLinien.Name = "lblLinien"
        Me.lblLinien.Size = New System.Drawing.Size(96, 16)
        Me.lblLinien.TabIndex = 15
        Me.lblLinien.Text = "Linienfarben"
        '
        'lblLinienFarben_01
        '
        Me.lblLinienFarben_01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLinienFarben_01.Location = New System.Drawing.Point(112, 118)
        Me.lblLinienFarben_01.Name = "lblLinienFarben_01"
        Me.lblLinienFarben_01.Size = New System.Drawing.Size(40, 21)
        Me.lblLinienFarben_01.TabIndex = 16
        '
        'cmdLinienFarben_01
        '
        Me.cmdLinienFarben_01.Location = New System.Drawing.Point(176, 117)
        Me.cmdLinienFarben_01.Name = "cmdLinienFarben_01"
        Me.cmdLinienFarben_01.Size = New System.Drawing.Size(32, 24)
        Me.cmdLinienFarben_01.TabIndex = 2
        Me.cmdLinienFarben_01.Text = "..."
        '
        'lblKraftstKost
        '
        Me.lblKraftstKost.Location = New System.Drawing.Point(224, 121)
        Me.lblKraftstKost.Name = "lblKraftstKost"
        Me.lblKraftstKost.Size = New System.Drawing.Size(96, 16)
        Me.lblKraftstKost.TabIndex = 17
        Me.lblKraftstKost.Text = "Kraftstoffkosten"
        '
        'lblLinienFarben_02
        '
        Me.lblLinienFarben_02.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLinienFarben_02.Location = New System.Drawing.Point(112, 149)
        Me.lblLinienFarben_02.Name = "lblLinienFarben_02"
        Me.lblLinienFarben_02.Size = New System.Drawing.Size(40, 21)
        Me.lblLinienFarben_02.TabIndex = 18
        '
        'cmdLinienFarben_02
        '
        Me.cmdLinienFarben_02.Location = New System.Drawing.Point(176, 148)
        Me.cmdLinienFarben_02.Name = "cmdLinienFarben_02"
        Me.cmdLinienFarben_02.Size = New System.Drawing.Size(32, 24)
        Me.cmdLinienFarben_02.TabIndex = 3
        Me.cmdLinienFarben_02.Text = "..."
        '
        'lblMittelwert
        '
        Me.lblMittelwert.Location = New System.Drawing.Point(224, 152)
        Me.lblMittelwert.Name = "lblMittelwert"
        Me.lblMittelwert.Size = New System.Drawing.Size(96, 16)
        Me.lblMittelwert.TabIndex = 19
        Me.lblMittelwert.Text = "Mittelwert"
        '
        'chkWerteAnz
        '
        Me.chkWerteAnz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWerteAnz.Location = New System.Drawing.Point(112, 196)
        Me.chkWerteAnz.Name = "chkWerteAnz"
        Me.chkWerteAnz.Size = New System.Drawing.Size(168, 24)
        Me.chkWerteAnz.TabIndex = 4
        Me.chkWerteAnz.Text = "Werte anzeigen"
        '
        'lblHintergrFarbeGesamt
        '
        Me.lblHintergrFarbeGesamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHintergrFarbeGesamt.Location = New System.Drawing.Point(8, 30)
        Me.lblHintergrFarbeGesamt.Name = "lblHintergrFarbeGesamt"
        Me.lblHintergrFarbeGesamt.Size = New System.Drawing.Size(96, 16)
        Me.lblHintergrFarbeGesamt.TabIndex = 10
        Me.lblHintergrFarbeGesamt.Text = "Hintergrundfarbe"
        '
        'lblHintergrFarbeGesamtWert
        '
        Me.lblHintergrFarbeGesamtWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHintergrFarbeGesamtWert.Location = New System.Drawing.Point(112, 27)
        Me.lblHintergrFarbeGesamtWert.Name = "lblHintergrFarbeGesamtWert"
        Me.lblHintergrFarbeGesamtWert.Size = New System.Drawing.Size(40, 21)
        Me.lblHintergrFarbeGesamtWert.TabIndex = 11
        '
        'cmdHintergrFarbeGesamt
        '
        Me.cmdHintergrFarbeGesamt.Location = New System.Drawing.Point(176, 26)
        Me.cmdHintergrFarbeGesamt.Name = "cmdHintergrFarbeGesamt"
        Me.cmdHintergrFarbeGesamt.Size = New System.Drawing.Size(32, 24)
        Me.cmdHintergrFarbeGesamt.TabIndex = 0
        Me.cmdHintergrFarbeGesamt.Text = "..."
        '
        'lblDiagrFarben
        '
        Me.lblDiagrFarben.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagrFarben.Location = New System.Drawing.Point(8, 72)
        Me.lblDiagrFarben.Name = "lblDiagrFarben"
        Me.lblDiagrFarben.Size = New System.Drawing.Size(96, 16)
        Me.lblDiagrFarben.TabIndex = 12
        Me.lblDiagrFarben.Text = "Diagrammfarben"
        '
        'lblDiagrFarben_01
        '
        Me.lblDiagrFarben_01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_01.Location = New System.Drawing.Point(112, 71)
        Me.lblDiagrFarben_01.Name = "lblDiagrFarben_01"
        Me.lblDiagrFarben_01.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_01.TabIndex = 13
        '
        'cmdDiagrFarben_01
        '
        Me.cmdDiagrFarben_01.Location = New System.Drawing.Point(176, 70)
        Me.cmdDiagrFarben_01.Name = "cmdDiagrFarben_01"
        Me.cmdDiagrFarben_01.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_01.TabIndex = 1
        Me.cmdDiagrFarben_01.Text = "..."
        '
        'lblTanken
        '
        Me.lblTanken.Location = New System.Drawing.Point(224, 74)
        Me.lblTanken.Name = "lblTanken"
        Me.lblTanken.Size = New System.Drawing.Size(80, 16)
        Me.lblTanken.TabIndex = 14
        Me.lblTanken.Text = "Tanken"
        '
        'lblDiagrFarben_02
        '
        Me.lblDiagrFarben_02.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_02.Location = New System.Drawing.Point(112, 104)
        Me.lblDiagrFarben_02.Name = "lblDiagrFarben_02"
        Me.lblDiagrFarben_02.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_02.TabIndex = 15
        '
        'cmdDiagrFarben_02
        '
        Me.cmdDiagrFarben_02.Location = New System.Drawing.Point(176, 102)
        Me.cmdDiagrFarben_02.Name = "cmdDiagrFarben_02"
        Me.cmdDiagrFarben_02.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_02.TabIndex = 2
        Me.cmdDiagrFarben_02.Text = "..."
        '
        'lblService
        '
        Me.lblService.Location = New System.Drawing.Point(224, 106)
        Me.lblService.Name = "lblService"
        Me.lblService.Size = New System.Drawing.Size(80, 16)
        Me.lblService.TabIndex = 16
        Me.lblService.Text = "Service"
        '
        'lblDiagrFarben_03
        '
        Me.lblDiagrFarben_03.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_03.Location = New System.Drawing.Point(112, 134)
        Me.lblDiagrFarben_03.Name = "lblDiagrFarben_03"
        Me.lblDiagrFarben_03.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_03.TabIndex = 17
        '
        'cmdDiagrFarben_03
        '
        Me.cmdDiagrFarben_03.Location = New System.Drawing.Point(176, 133)
        Me.cmdDiagrFarben_03.Name = "cmdDiagrFarben_03"
        Me.cmdDiagrFarben_03.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_03.TabIndex = 3
        Me.cmdDiagrFarben_03.Text = "..."
        '
        'lblFixeKosten
        '
        Me.lblFixeKosten.Location = New System.Drawing.Point(224, 139)
        Me.lblFixeKosten.Name = "lblFixeKosten"
        Me.lblFixeKosten.Size = New System.Drawing.Size(80, 16)
        Me.lblFixeKosten.TabIndex = 18
        Me.lblFixeKosten.Text = "Fixe Kosten"
        '
        'lblDiagrFarben_04
        '
        Me.lblDiagrFarben_04.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_04.Location = New System.Drawing.Point(112, 166)
        Me.lblDiagrFarben_04.Name = "lblDiagrFarben_04"
        Me.lblDiagrFarben_04.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_04.TabIndex = 19
        '
        'cmdDiagrFarben_04
        '
        Me.cmdDiagrFarben_04.Location = New System.Drawing.Point(176, 165)
        Me.cmdDiagrFarben_04.Name = "cmdDiagrFarben_04"
        Me.cmdDiagrFarben_04.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_04.TabIndex = 4
        Me.cmdDiagrFarben_04.Text = "..."
        '
        'lblSonstiges
        '
        Me.lblSonstiges.Location = New System.Drawing.Point(224, 170)
        Me.lblSonstiges.Name = "lblSonstiges"
        Me.lblSonstiges.Size = New System.Drawing.Size(80, 16)
        Me.lblSonstiges.TabIndex = 20
        Me.lblSonstiges.Text = "Sonstiges"
        '
        'chkWerteAnzGesamt
        '
        Me.chkWerteAnzGesamt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWerteAnzGesamt.Location = New System.Drawing.Point(112, 196)
        Me.chkWerteAnzGesamt.Name = "chkWerteAnzGesamt"
        Me.chkWerteAnzGesamt.Size = New System.Drawing.Size(168, 24)
        Me.chkWerteAnzGesamt.TabIndex = 5
        Me.chkWerteAnzGesamt.Text = "Werte anzeigen"
        '
        'rdbKreisdiagramm
        '
        Me.rdbKreisdiagramm.Location = New System.Drawing.Point(112, 224)
        Me.rdbKreisdiagramm.Name = "rdbKreisdiagramm"
        Me.rdbKreisdiagramm.Size = New System.Drawing.Size(168, 24)
        Me.rdbKreisdiagramm.TabIndex = 6
        Me.rdbKreisdiagramm.Text = "Kreisdiagramm"
        '
        'rdbSaeulendiagramm
        '
        Me.rdbSaeulendiagramm.Location = New System.Drawing.Point(112, 250)
        Me.rdbSaeulendiagramm.Name = "rdbSaeulendiagramm"
        Me.rdbSaeulendiagramm.Size = New System.Drawing.Size(168, 24)
        Me.rdbSaeulendiagramm.TabIndex = 7
        Me.rdbSaeulendiagramm.Text = "Säulendiagramm"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(576, 304)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 24)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Location = New System.Drawing.Point(464, 304)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(96, 24)
        Me.cmdAbbrechen.TabIndex = 3
        Me.cmdAbbrechen.Text = "Abbrechen"
        '
        'frmAuswertungOptionen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 336)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.grpGesamt)
        Me.Controls.Add(Me.grpKraftst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAuswertungOptionen"
        Me.Text = "Optionen"
        Me.TopMost = True
        Me.grpKraftst.ResumeLayout(False)
        Me.grpGesamt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpKraftst As System.Windows.Forms.GroupBox
    Friend WithEvents grpGesamt As System.Windows.Forms.GroupBox
    Friend WithEvents lblHintergrFarbe As System.Windows.Forms.Label
    Friend WithEvents lblHintergrFarbeWert As System.Windows.Forms.Label
    Friend WithEvents cmdHintergrFarbe As System.Windows.Forms.Button
    Friend WithEvents lblDiagrFarbenKraftst As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarbenKraftst_01 As System.Windows.Forms.Label
    Friend WithEvents cmdDiagrFarbenKraftst_01 As System.Windows.Forms.Button
    Friend WithEvents lblVerbrauch As System.Windows.Forms.Label
    Friend WithEvents lblLinien As System.Windows.Forms.Label
    Friend WithEvents lblLinienFarben_01 As System.Windows.Forms.Label
    Friend WithEvents cmdLinienFarben_01 As System.Windows.Forms.Button
    Friend WithEvents lblKraftstKost As System.Windows.Forms.Label
    Friend WithEvents lblLinienFarben_02 As System.Windows.Forms.Label
    Friend WithEvents cmdLinienFarben_02 As System.Windows.Forms.Button
    Friend WithEvents lblMittelwert As System.Windows.Forms.Label
    Friend WithEvents chkWerteAnz As System.Windows.Forms.CheckBox
    Friend WithEvents lblHintergrFarbeGesamt As System.Windows.Forms.Label
    Friend WithEvents lblHintergrFarbeGesamtWert As System.Windows.Forms.Label
    Friend WithEvents cmdHintergrFarbeGesamt As System.Windows.Forms.Button
    Friend WithEvents lblDiagrFarben As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_01 As System.Windows.Forms.Label
    Friend WithEvents cmdDiagrFarben_01 As System.Windows.Forms.Button
    Friend WithEvents lblTanken As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_02 As System.Windows.Forms.Label
    Friend WithEvents cmdDiagrFarben_02 As System.Windows.Forms.Button
    Friend WithEvents lblService As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_03 As System.Windows.Forms.Label
    Friend WithEvents cmdDiagrFarben_03 As System.Windows.Forms.Button
    Friend WithEvents lblFixeKosten As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_04 As System.Windows.Forms.Label
    Friend WithEvents cmdDiagrFarben_04 As System.Windows.Forms.Button
    Friend WithEvents lblSonstiges As System.Windows.Forms.Label
    Friend WithEvents chkWerteAnzGesamt As System.Windows.Forms.CheckBox
    Friend WithEvents rdbKreisdiagramm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSaeulendiagramm As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Friend WithEvents dlgColAusw As System.Windows.Forms.ColorDialog
End Class
