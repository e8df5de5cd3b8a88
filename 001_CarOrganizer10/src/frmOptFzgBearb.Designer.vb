Partial Public Class frmOptFzgBearb
    Inherits System.Windows.Forms.Form

    'Die Form überschreibt den Löschvorgang der Basisklasse Dispose, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents lblFzgBearbName As System.Windows.Forms.Label
    Friend WithEvents txtFzgBearbName As System.Windows.Forms.TextBox
    Friend WithEvents lblFzgBearbKraftstoff As System.Windows.Forms.Label
    Friend WithEvents rdbFzgBearbBenzin As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFzgBearbDiesel As System.Windows.Forms.RadioButton
    Friend WithEvents lblFzgBearbKmStand As System.Windows.Forms.Label
    Friend WithEvents txtFzgBearbKmStand As System.Windows.Forms.TextBox
    Friend WithEvents lblFzgBearbBaujahr As System.Windows.Forms.Label
    Friend WithEvents cmdFzgBearbOK As System.Windows.Forms.Button
    Friend WithEvents cmdFzgBearbAbbrechen As System.Windows.Forms.Button
    Friend WithEvents cmbFzgBearbBaujahr As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptFzgBearb))
        Me.lblFzgBearbName = New System.Windows.Forms.Label
        Me.txtFzgBearbName = New System.Windows.Forms.TextBox
        Me.lblFzgBearbKraftstoff = New System.Windows.Forms.Label
        Me.rdbFzgBearbBenzin = New System.Windows.Forms.RadioButton
        Me.rdbFzgBearbDiesel = New System.Windows.Forms.RadioButton
        Me.lblFzgBearbKmStand = New System.Windows.Forms.Label
        Me.txtFzgBearbKmStand = New System.Windows.Forms.TextBox
        Me.lblFzgBearbBaujahr = New System.Windows.Forms.Label
        Me.cmbFzgBearbBaujahr = New System.Windows.Forms.ComboBox
        Me.cmdFzgBearbOK = New System.Windows.Forms.Button
        Me.cmdFzgBearbAbbrechen = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblFzgBearbName
        '
        Me.lblFzgBearbName.Location = New System.Drawing.Point(8, 16)
        Me.lblFzgBearbName.Name = "lblFzgBearbName"
        Me.lblFzgBearbName.Size = New System.Drawing.Size(72, 24)
        Me.lblFzgBearbName.TabIndex = 0
        Me.lblFzgBearbName.Text = "Name"
        '
        'txtFzgBearbName
        '
        Me.txtFzgBearbName.Location = New System.Drawing.Point(104, 16)
        Me.txtFzgBearbName.Name = "txtFzgBearbName"
        Me.txtFzgBearbName.Size = New System.Drawing.Size(120, 20)
        Me.txtFzgBearbName.TabIndex = 0
        Me.txtFzgBearbName.Text = ""
        '
        'lblFzgBearbKraftstoff
        '
        Me.lblFzgBearbKraftstoff.Location = New System.Drawing.Point(8, 56)
        Me.lblFzgBearbKraftstoff.Name = "lblFzgBearbKraftstoff"
        Me.lblFzgBearbKraftstoff.Size = New System.Drawing.Size(64, 16)
        Me.lblFzgBearbKraftstoff.TabIndex = 2
        Me.lblFzgBearbKraftstoff.Text = "Kraftstoff"
        '
        'rdbFzgBearbBenzin
        '
        Me.rdbFzgBearbBenzin.Location = New System.Drawing.Point(104, 56)
        Me.rdbFzgBearbBenzin.Name = "rdbFzgBearbBenzin"
        Me.rdbFzgBearbBenzin.Size = New System.Drawing.Size(112, 16)
        Me.rdbFzgBearbBenzin.TabIndex = 1
        Me.rdbFzgBearbBenzin.Text = "Benzin "
        '
        'rdbFzgBearbDiesel
        '
        Me.rdbFzgBearbDiesel.Location = New System.Drawing.Point(104, 80)
        Me.rdbFzgBearbDiesel.Name = "rdbFzgBearbDiesel"
        Me.rdbFzgBearbDiesel.Size = New System.Drawing.Size(112, 16)
        Me.rdbFzgBearbDiesel.TabIndex = 1
        Me.rdbFzgBearbDiesel.Text = "Diesel"
        '
        'lblFzgBearbKmStand
        '
        Me.lblFzgBearbKmStand.Location = New System.Drawing.Point(8, 120)
        Me.lblFzgBearbKmStand.Name = "lblFzgBearbKmStand"
        Me.lblFzgBearbKmStand.Size = New System.Drawing.Size(56, 16)
        Me.lblFzgBearbKmStand.TabIndex = 5
        Me.lblFzgBearbKmStand.Text = "km Stand"
        '
        'txtFzgBearbKmStand
        '
        Me.txtFzgBearbKmStand.Location = New System.Drawing.Point(104, 120)
        Me.txtFzgBearbKmStand.Name = "txtFzgBearbKmStand"
        Me.txtFzgBearbKmStand.Size = New System.Drawing.Size(120, 20)
        Me.txtFzgBearbKmStand.TabIndex = 2
        Me.txtFzgBearbKmStand.Text = ""
        '
        'lblFzgBearbBaujahr
        '
        Me.lblFzgBearbBaujahr.Location = New System.Drawing.Point(8, 160)
        Me.lblFzgBearbBaujahr.Name = "lblFzgBearbBaujahr"
        Me.lblFzgBearbBaujahr.Size = New System.Drawing.Size(80, 40)
        Me.lblFzgBearbBaujahr.TabIndex = 7
        Me.lblFzgBearbBaujahr.Text = "Baujahr"
        '
        'cmbFzgBearbBaujahr
        '
        Me.cmbFzgBearbBaujahr.Location = New System.Drawing.Point(104, 160)
        Me.cmbFzgBearbBaujahr.Name = "cmbFzgBearbBaujahr"
        Me.cmbFzgBearbBaujahr.Size = New System.Drawing.Size(120, 21)
        Me.cmbFzgBearbBaujahr.TabIndex = 3
        '
        'cmdFzgBearbOK
        '
        Me.cmdFzgBearbOK.Location = New System.Drawing.Point(136, 216)
        Me.cmdFzgBearbOK.Name = "cmdFzgBearbOK"
        Me.cmdFzgBearbOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdFzgBearbOK.TabIndex = 5
        Me.cmdFzgBearbOK.Text = "OK"
        '
        'cmdFzgBearbAbbrechen
        '
        Me.cmdFzgBearbAbbrechen.Location = New System.Drawing.Point(8, 216)
        Me.cmdFzgBearbAbbrechen.Name = "cmdFzgBearbAbbrechen"
        Me.cmdFzgBearbAbbrechen.Size = New System.Drawing.Size(88, 24)
        Me.cmdFzgBearbAbbrechen.TabIndex = 4
        Me.cmdFzgBearbAbbrechen.Text = "Abbrechen"
        '
        'frmOptFzgBearb
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(234, 256)
        Me.Controls.Add(Me.cmdFzgBearbAbbrechen)
        Me.Controls.Add(Me.cmdFzgBearbOK)
        Me.Controls.Add(Me.cmbFzgBearbBaujahr)
        Me.Controls.Add(Me.lblFzgBearbBaujahr)
        Me.Controls.Add(Me.txtFzgBearbKmStand)
        Me.Controls.Add(Me.lblFzgBearbKmStand)
        Me.Controls.Add(Me.rdbFzgBearbDiesel)
        Me.Controls.Add(Me.rdbFzgBearbBenzin)
        Me.Controls.Add(Me.lblFzgBearbKraftstoff)
        Me.Controls.Add(Me.txtFzgBearbName)
        Me.Controls.Add(Me.lblFzgBearbName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOptFzgBearb"
        Me.Text = "Fahrzeug bearbeiten"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
