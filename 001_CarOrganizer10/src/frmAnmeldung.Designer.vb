Partial Class frmAnmeldung
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents cmdKaufen As System.Windows.Forms.Button
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnmelden As System.Windows.Forms.Button
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblAnmeld_01 As System.Windows.Forms.Label
    Friend WithEvents lblAnmeld_02 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAnmeldung))
        Me.lblAnmeld_01 = New System.Windows.Forms.Label
        Me.cmdKaufen = New System.Windows.Forms.Button
        Me.lblAnmeld_02 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.cmdAnmelden = New System.Windows.Forms.Button
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'lblAnmeld_01
        '
        Me.lblAnmeld_01.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnmeld_01.Location = New System.Drawing.Point(8, 80)
        Me.lblAnmeld_01.Name = "lblAnmeld_01"
        Me.lblAnmeld_01.Size = New System.Drawing.Size(288, 48)
        Me.lblAnmeld_01.TabIndex = 0
        Me.lblAnmeld_01.Text = "Um die Vollversion ""CarOrganizer 1.0 Premium"" für nur 2,95 € zu kaufen, klicken S" & _
        "ie bitte hier..."
        '
        'cmdKaufen
        '
        Me.cmdKaufen.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdKaufen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKaufen.Location = New System.Drawing.Point(8, 136)
        Me.cmdKaufen.Name = "cmdKaufen"
        Me.cmdKaufen.Size = New System.Drawing.Size(288, 48)
        Me.cmdKaufen.TabIndex = 1
        Me.cmdKaufen.Text = "CarOrganizer 1.0 PREMIUM  kaufen"
        '
        'lblAnmeld_02
        '
        Me.lblAnmeld_02.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnmeld_02.Location = New System.Drawing.Point(8, 200)
        Me.lblAnmeld_02.Name = "lblAnmeld_02"
        Me.lblAnmeld_02.Size = New System.Drawing.Size(288, 48)
        Me.lblAnmeld_02.TabIndex = 2
        Me.lblAnmeld_02.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldeco" & _
        "de ein und klicken Sie auf ""Anmelden""..."
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(8, 256)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(128, 20)
        Me.txtCode.TabIndex = 3
        Me.txtCode.Text = ""
        '
        'cmdAnmelden
        '
        Me.cmdAnmelden.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdAnmelden.Location = New System.Drawing.Point(184, 256)
        Me.cmdAnmelden.Name = "cmdAnmelden"
        Me.cmdAnmelden.Size = New System.Drawing.Size(112, 24)
        Me.cmdAnmelden.TabIndex = 4
        Me.cmdAnmelden.Text = "Anmelden"
        '
        'picLogo
        '
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(16, 8)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(280, 56)
        Me.picLogo.TabIndex = 5
        Me.picLogo.TabStop = False
        '
        'frmAnmeldung
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Orange
        Me.ClientSize = New System.Drawing.Size(306, 288)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.cmdAnmelden)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.lblAnmeld_02)
        Me.Controls.Add(Me.cmdKaufen)
        Me.Controls.Add(Me.lblAnmeld_01)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAnmeldung"
        Me.Text = "Vollversion kaufen / anmelden"
        Me.ResumeLayout(False)

    End Sub

End Class
