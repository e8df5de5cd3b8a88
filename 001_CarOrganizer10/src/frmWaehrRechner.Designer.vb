Partial Class frmWaehrRechner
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
    Friend WithEvents lblBetrag As System.Windows.Forms.Label
    Friend WithEvents txtBetrag As System.Windows.Forms.TextBox
    Friend WithEvents lblVon As System.Windows.Forms.Label
    Friend WithEvents cmbVon As System.Windows.Forms.ComboBox
    Friend WithEvents lblNach As System.Windows.Forms.Label
    Friend WithEvents cmbNach As System.Windows.Forms.ComboBox
    Friend WithEvents cmdUmrechnen As System.Windows.Forms.Button
    Friend WithEvents lblErgebnis As System.Windows.Forms.Label
    Friend WithEvents lblErgebnisWert As System.Windows.Forms.Label

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBetrag = New System.Windows.Forms.Label
        Me.txtBetrag = New System.Windows.Forms.TextBox
        Me.lblVon = New System.Windows.Forms.Label
        Me.cmbVon = New System.Windows.Forms.ComboBox
        Me.lblNach = New System.Windows.Forms.Label
        Me.cmbNach = New System.Windows.Forms.ComboBox
        Me.cmdUmrechnen = New System.Windows.Forms.Button
        Me.lblErgebnis = New System.Windows.Forms.Label
        Me.lblErgebnisWert = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblBetrag
        '
        Me.lblBetrag.Location = New System.Drawing.Point(8, 16)
        Me.lblBetrag.Name = "lblBetrag"
        Me.lblBetrag.Size = New System.Drawing.Size(88, 16)
        Me.lblBetrag.TabIndex = 4
        Me.lblBetrag.Text = "Betrag"
        '
        'txtBetrag
        '
        Me.txtBetrag.Location = New System.Drawing.Point(104, 16)
        Me.txtBetrag.Name = "txtBetrag"
        Me.txtBetrag.Size = New System.Drawing.Size(120, 20)
        Me.txtBetrag.TabIndex = 0
        Me.txtBetrag.Text = ""
        '
        'lblVon
        '
        Me.lblVon.Location = New System.Drawing.Point(8, 48)
        Me.lblVon.Name = "lblVon"
        Me.lblVon.Size = New System.Drawing.Size(88, 16)
        Me.lblVon.TabIndex = 5
        Me.lblVon.Text = "Von"
        '
        'cmbVon
        '
        Me.cmbVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVon.Location = New System.Drawing.Point(104, 48)
        Me.cmbVon.Name = "cmbVon"
        Me.cmbVon.Size = New System.Drawing.Size(120, 21)
        Me.cmbVon.TabIndex = 1
        '
        'lblNach
        '
        Me.lblNach.Location = New System.Drawing.Point(8, 80)
        Me.lblNach.Name = "lblNach"
        Me.lblNach.Size = New System.Drawing.Size(88, 16)
        Me.lblNach.TabIndex = 6
        Me.lblNach.Text = "Nach"
        '
        'cmbNach
        '
        Me.cmbNach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNach.Location = New System.Drawing.Point(104, 80)
        Me.cmbNach.Name = "cmbNach"
        Me.cmbNach.Size = New System.Drawing.Size(120, 21)
        Me.cmbNach.TabIndex = 2
        '
        'cmdUmrechnen
        '
        Me.cmdUmrechnen.Location = New System.Drawing.Point(136, 112)
        Me.cmdUmrechnen.Name = "cmdUmrechnen"
        Me.cmdUmrechnen.Size = New System.Drawing.Size(88, 24)
        Me.cmdUmrechnen.TabIndex = 3
        Me.cmdUmrechnen.Text = "Umrechnen"
        '
        'lblErgebnis
        '
        Me.lblErgebnis.Location = New System.Drawing.Point(8, 152)
        Me.lblErgebnis.Name = "lblErgebnis"
        Me.lblErgebnis.Size = New System.Drawing.Size(88, 16)
        Me.lblErgebnis.TabIndex = 7
        Me.lblErgebnis.Text = "Ergebnis"
        '
        'lblErgebnisWert
        '
        Me.lblErgebnisWert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErgebnisWert.Location = New System.Drawing.Point(104, 152)
        Me.lblErgebnisWert.Name = "lblErgebnisWert"
        Me.lblErgebnisWert.Size = New System.Drawing.Size(120, 20)
        Me.lblErgebnisWert.TabIndex = 8
        Me.lblErgebnisWert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmWaehrRechner
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(234, 184)
        Me.Controls.Add(Me.lblErgebnisWert)
        Me.Controls.Add(Me.lblErgebnis)
        Me.Controls.Add(Me.cmdUmrechnen)
        Me.Controls.Add(Me.cmbNach)
        Me.Controls.Add(Me.lblNach)
        Me.Controls.Add(Me.cmbVon)
        Me.Controls.Add(Me.lblVon)
        Me.Controls.Add(Me.txtBetrag)
        Me.Controls.Add(Me.lblBetrag)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWaehrRechner"
        Me.Text = "Währungsrechner"
        Me.ResumeLayout(False)

    End Sub

End Class
