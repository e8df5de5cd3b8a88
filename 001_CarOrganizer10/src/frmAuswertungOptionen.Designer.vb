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
        Me.lblHintergrFarbe = New System.Windows.Forms.Label()
        Me.lblDiagrFarben = New System.Windows.Forms.Label()
        Me.lblHintergrFarbeWert = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_01 = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_02 = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_03 = New System.Windows.Forms.Label()
        Me.lblDiagrFarben_04 = New System.Windows.Forms.Label()
        Me.cmdHintergrFarbe = New System.Windows.Forms.Button()
        Me.cmdDiagrFarben_01 = New System.Windows.Forms.Button()
        Me.cmdDiagrFarben_02 = New System.Windows.Forms.Button()
        Me.cmdDiagrFarben_03 = New System.Windows.Forms.Button()
        Me.cmdDiagrFarben_04 = New System.Windows.Forms.Button()
        Me.lblTanken = New System.Windows.Forms.Label()
        Me.lblService = New System.Windows.Forms.Label()
        Me.lblFixeKosten = New System.Windows.Forms.Label()
        Me.lblSonstiges = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.lblLinien = New System.Windows.Forms.Label()
        Me.lblLinienFarben_01 = New System.Windows.Forms.Label()
        Me.cmdLinienFarben_01 = New System.Windows.Forms.Button()
        Me.lblKraftstKost = New System.Windows.Forms.Label()
        Me.lblMittelwert = New System.Windows.Forms.Label()
        Me.lblLinienFarben_02 = New System.Windows.Forms.Label()
        Me.cmdLinienFarben_02 = New System.Windows.Forms.Button()
        Me.chkWerteAnz = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblHintergrFarbe
        '
        Me.lblHintergrFarbe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHintergrFarbe.Location = New System.Drawing.Point(8, 30)
        Me.lblHintergrFarbe.Name = "lblHintergrFarbe"
        Me.lblHintergrFarbe.Size = New System.Drawing.Size(96, 16)
        Me.lblHintergrFarbe.TabIndex = 0
        Me.lblHintergrFarbe.Text = "Hintergrundfarbe"
        '
        'lblDiagrFarben
        '
        Me.lblDiagrFarben.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagrFarben.Location = New System.Drawing.Point(8, 72)
        Me.lblDiagrFarben.Name = "lblDiagrFarben"
        Me.lblDiagrFarben.Size = New System.Drawing.Size(96, 16)
        Me.lblDiagrFarben.TabIndex = 1
        Me.lblDiagrFarben.Text = "Diagrammfarben"
        '
        'lblHintergrFarbeWert
        '
        Me.lblHintergrFarbeWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHintergrFarbeWert.Location = New System.Drawing.Point(112, 27)
        Me.lblHintergrFarbeWert.Name = "lblHintergrFarbeWert"
        Me.lblHintergrFarbeWert.Size = New System.Drawing.Size(40, 21)
        Me.lblHintergrFarbeWert.TabIndex = 2
        '
        'lblDiagrFarben_01
        '
        Me.lblDiagrFarben_01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_01.Location = New System.Drawing.Point(112, 71)
        Me.lblDiagrFarben_01.Name = "lblDiagrFarben_01"
        Me.lblDiagrFarben_01.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_01.TabIndex = 3
        '
        'lblDiagrFarben_02
        '
        Me.lblDiagrFarben_02.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_02.Location = New System.Drawing.Point(112, 104)
        Me.lblDiagrFarben_02.Name = "lblDiagrFarben_02"
        Me.lblDiagrFarben_02.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_02.TabIndex = 4
        '
        'lblDiagrFarben_03
        '
        Me.lblDiagrFarben_03.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_03.Location = New System.Drawing.Point(112, 134)
        Me.lblDiagrFarben_03.Name = "lblDiagrFarben_03"
        Me.lblDiagrFarben_03.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_03.TabIndex = 5
        '
        'lblDiagrFarben_04
        '
        Me.lblDiagrFarben_04.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiagrFarben_04.Location = New System.Drawing.Point(112, 166)
        Me.lblDiagrFarben_04.Name = "lblDiagrFarben_04"
        Me.lblDiagrFarben_04.Size = New System.Drawing.Size(40, 21)
        Me.lblDiagrFarben_04.TabIndex = 6
        '
        'cmdHintergrFarbe
        '
        Me.cmdHintergrFarbe.Location = New System.Drawing.Point(176, 26)
        Me.cmdHintergrFarbe.Name = "cmdHintergrFarbe"
        Me.cmdHintergrFarbe.Size = New System.Drawing.Size(32, 24)
        Me.cmdHintergrFarbe.TabIndex = 0
        Me.cmdHintergrFarbe.Text = "..."
        '
        'cmdDiagrFarben_01
        '
        Me.cmdDiagrFarben_01.Location = New System.Drawing.Point(176, 70)
        Me.cmdDiagrFarben_01.Name = "cmdDiagrFarben_01"
        Me.cmdDiagrFarben_01.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_01.TabIndex = 1
        Me.cmdDiagrFarben_01.Text = "..."
        '
        'cmdDiagrFarben_02
        '
        Me.cmdDiagrFarben_02.Location = New System.Drawing.Point(176, 102)
        Me.cmdDiagrFarben_02.Name = "cmdDiagrFarben_02"
        Me.cmdDiagrFarben_02.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_02.TabIndex = 2
        Me.cmdDiagrFarben_02.Text = "..."
        '
        'cmdDiagrFarben_03
        '
        Me.cmdDiagrFarben_03.Location = New System.Drawing.Point(176, 133)
        Me.cmdDiagrFarben_03.Name = "cmdDiagrFarben_03"
        Me.cmdDiagrFarben_03.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_03.TabIndex = 3
        Me.cmdDiagrFarben_03.Text = "..."
        '
        'cmdDiagrFarben_04
        '
        Me.cmdDiagrFarben_04.Location = New System.Drawing.Point(176, 165)
        Me.cmdDiagrFarben_04.Name = "cmdDiagrFarben_04"
        Me.cmdDiagrFarben_04.Size = New System.Drawing.Size(32, 24)
        Me.cmdDiagrFarben_04.TabIndex = 4
        Me.cmdDiagrFarben_04.Text = "..."
        '
        'lblTanken
        '
        Me.lblTanken.Location = New System.Drawing.Point(224, 74)
        Me.lblTanken.Name = "lblTanken"
        Me.lblTanken.Size = New System.Drawing.Size(80, 16)
        Me.lblTanken.TabIndex = 12
        Me.lblTanken.Text = "Tanken"
        '
        'lblService
        '
        Me.lblService.Location = New System.Drawing.Point(224, 106)
        Me.lblService.Name = "lblService"
        Me.lblService.Size = New System.Drawing.Size(80, 16)
        Me.lblService.TabIndex = 13
        Me.lblService.Text = "Service"
        '
        'lblFixeKosten
        '
        Me.lblFixeKosten.Location = New System.Drawing.Point(224, 139)
        Me.lblFixeKosten.Name = "lblFixeKosten"
        Me.lblFixeKosten.Size = New System.Drawing.Size(80, 16)
        Me.lblFixeKosten.TabIndex = 14
        Me.lblFixeKosten.Text = "Fixe Kosten"
        '
        'lblSonstiges
        '
        Me.lblSonstiges.Location = New System.Drawing.Point(224, 170)
        Me.lblSonstiges.Name = "lblSonstiges"
        Me.lblSonstiges.Size = New System.Drawing.Size(80, 16)
        Me.lblSonstiges.TabIndex = 15
        Me.lblSonstiges.Text = "Sonstiges"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(224, 328)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 24)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Location = New System.Drawing.Point(112, 328)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(96, 24)
        Me.cmdAbbrechen.TabIndex = 8
        Me.cmdAbbrechen.Text = "Abbrechen"
        '
        'lblLinien
        '
        Me.lblLinien.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinien.Location = New System.Drawing.Point(8, 224)
        Me.lblLinien.Name = "lblLinien"
        Me.lblLinien.Size = New System.Drawing.Size(96, 16)
        Me.lblLinien.TabIndex = 18
        Me.lblLinien.Text = "Linienfarben"
        '
        'lblLinienFarben_01
        '
        Me.lblLinienFarben_01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLinienFarben_01.Location = New System.Drawing.Point(112, 222)
        Me.lblLinienFarben_01.Name = "lblLinienFarben_01"
        Me.lblLinienFarben_01.Size = New System.Drawing.Size(40, 21)
        Me.lblLinienFarben_01.TabIndex = 19
        '
        'cmdLinienFarben_01
        '
        Me.cmdLinienFarben_01.Location = New System.Drawing.Point(176, 221)
        Me.cmdLinienFarben_01.Name = "cmdLinienFarben_01"
        Me.cmdLinienFarben_01.Size = New System.Drawing.Size(32, 24)
        Me.cmdLinienFarben_01.TabIndex = 5
        Me.cmdLinienFarben_01.Text = "..."
        '
        'lblKraftstKost
        '
        Me.lblKraftstKost.Location = New System.Drawing.Point(224, 225)
        Me.lblKraftstKost.Name = "lblKraftstKost"
        Me.lblKraftstKost.Size = New System.Drawing.Size(96, 16)
        Me.lblKraftstKost.TabIndex = 21
        Me.lblKraftstKost.Text = "Kraftstoffkosten"
        '
        'lblMittelwert
        '
        Me.lblMittelwert.Location = New System.Drawing.Point(224, 256)
        Me.lblMittelwert.Name = "lblMittelwert"
        Me.lblMittelwert.Size = New System.Drawing.Size(96, 16)
        Me.lblMittelwert.TabIndex = 22
        Me.lblMittelwert.Text = "Mittelwert"
        '
        'lblLinienFarben_02
        '
        Me.lblLinienFarben_02.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLinienFarben_02.Location = New System.Drawing.Point(112, 253)
        Me.lblLinienFarben_02.Name = "lblLinienFarben_02"
        Me.lblLinienFarben_02.Size = New System.Drawing.Size(40, 21)
        Me.lblLinienFarben_02.TabIndex = 23
        '
        'cmdLinienFarben_02
        '
        Me.cmdLinienFarben_02.Location = New System.Drawing.Point(176, 252)
        Me.cmdLinienFarben_02.Name = "cmdLinienFarben_02"
        Me.cmdLinienFarben_02.Size = New System.Drawing.Size(32, 24)
        Me.cmdLinienFarben_02.TabIndex = 6
        Me.cmdLinienFarben_02.Text = "..."
        '
        'chkWerteAnz
        '
        Me.chkWerteAnz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWerteAnz.Location = New System.Drawing.Point(112, 296)
        Me.chkWerteAnz.Name = "chkWerteAnz"
        Me.chkWerteAnz.Size = New System.Drawing.Size(168, 24)
        Me.chkWerteAnz.TabIndex = 24
        Me.chkWerteAnz.Text = "Werte anzeigen"
        '
        'frmAuswertungOptionen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(330, 360)
        Me.Controls.Add(Me.chkWerteAnz)
        Me.Controls.Add(Me.cmdLinienFarben_02)
        Me.Controls.Add(Me.lblLinienFarben_02)
        Me.Controls.Add(Me.lblMittelwert)
        Me.Controls.Add(Me.lblKraftstKost)
        Me.Controls.Add(Me.cmdLinienFarben_01)
        Me.Controls.Add(Me.lblLinienFarben_01)
        Me.Controls.Add(Me.lblLinien)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblSonstiges)
        Me.Controls.Add(Me.lblFixeKosten)
        Me.Controls.Add(Me.lblService)
        Me.Controls.Add(Me.lblTanken)
        Me.Controls.Add(Me.cmdDiagrFarben_04)
        Me.Controls.Add(Me.cmdDiagrFarben_03)
        Me.Controls.Add(Me.cmdDiagrFarben_02)
        Me.Controls.Add(Me.cmdDiagrFarben_01)
        Me.Controls.Add(Me.cmdHintergrFarbe)
        Me.Controls.Add(Me.lblDiagrFarben_04)
        Me.Controls.Add(Me.lblDiagrFarben_03)
        Me.Controls.Add(Me.lblDiagrFarben_02)
        Me.Controls.Add(Me.lblDiagrFarben_01)
        Me.Controls.Add(Me.lblHintergrFarbeWert)
        Me.Controls.Add(Me.lblDiagrFarben)
        Me.Controls.Add(Me.lblHintergrFarbe)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAuswertungOptionen"
        Me.Text = "Optionen"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHintergrFarbe As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben As System.Windows.Forms.Label
    Friend WithEvents lblHintergrFarbeWert As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_01 As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_02 As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_03 As System.Windows.Forms.Label
    Friend WithEvents lblDiagrFarben_04 As System.Windows.Forms.Label
    Friend WithEvents cmdHintergrFarbe As System.Windows.Forms.Button
    Friend WithEvents cmdDiagrFarben_01 As System.Windows.Forms.Button
    Friend WithEvents cmdDiagrFarben_02 As System.Windows.Forms.Button
    Friend WithEvents cmdDiagrFarben_03 As System.Windows.Forms.Button
    Friend WithEvents cmdDiagrFarben_04 As System.Windows.Forms.Button
    Friend WithEvents lblTanken As System.Windows.Forms.Label
    Friend WithEvents lblService As System.Windows.Forms.Label
    Friend WithEvents lblFixeKosten As System.Windows.Forms.Label
    Friend WithEvents lblSonstiges As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Friend WithEvents lblLinien As System.Windows.Forms.Label
    Friend WithEvents lblKraftstKost As System.Windows.Forms.Label
    Friend WithEvents lblMittelwert As System.Windows.Forms.Label
    Friend WithEvents cmdLinienFarben_02 As System.Windows.Forms.Button
    Friend WithEvents lblLinienFarben_01 As System.Windows.Forms.Label
    Friend WithEvents lblLinienFarben_02 As System.Windows.Forms.Label
    Friend WithEvents dlgColAusw As System.Windows.Forms.ColorDialog
    Friend WithEvents cmdLinienFarben_01 As System.Windows.Forms.Button
    Friend WithEvents chkWerteAnz As System.Windows.Forms.CheckBox
End Class
