<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFahrtenbuch
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents txtStartZeit As System.Windows.Forms.TextBox
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpNeuerEintrag As System.Windows.Forms.GroupBox
    Friend WithEvents lblStartDatum As System.Windows.Forms.Label
    Friend WithEvents txtEndeZeit As System.Windows.Forms.TextBox
    Friend WithEvents dtpEnde As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents lblKmStart As System.Windows.Forms.Label
    Friend WithEvents txtKmStart As System.Windows.Forms.TextBox
    Friend WithEvents txtKmEnde As System.Windows.Forms.TextBox
    Friend WithEvents lblKmEnde As System.Windows.Forms.Label
    Friend WithEvents cmdHinzufuegen As System.Windows.Forms.Button
    Friend WithEvents grdFahrtenbuch As System.Windows.Forms.DataGrid
    Friend WithEvents cmdEntfernen As System.Windows.Forms.Button
    Friend WithEvents cmdDrucken As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents col_0 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents col_1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents StdFahrtenbuch As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents col_2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents col_3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents col_5 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents col_6 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents col_4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents dlgPrintHaupt As System.Windows.Forms.PrintDialog
    Friend WithEvents prtDocHaupt As System.Drawing.Printing.PrintDocument
    Friend WithEvents col_7 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents lblBesPersonen As System.Windows.Forms.Label
    Friend WithEvents txtBesPers As System.Windows.Forms.TextBox
    Friend WithEvents txtReiseZweck As System.Windows.Forms.TextBox
    Friend WithEvents txtReiseZiel As System.Windows.Forms.TextBox
    Friend WithEvents lblZweck As System.Windows.Forms.Label
    Friend WithEvents lblZiel As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFahrtenbuch))
        Me.grpNeuerEintrag = New System.Windows.Forms.GroupBox
        Me.txtBesPers = New System.Windows.Forms.TextBox
        Me.lblBesPersonen = New System.Windows.Forms.Label
        Me.txtReiseZweck = New System.Windows.Forms.TextBox
        Me.lblZweck = New System.Windows.Forms.Label
        Me.cmdHinzufuegen = New System.Windows.Forms.Button
        Me.txtKmEnde = New System.Windows.Forms.TextBox
        Me.lblKmEnde = New System.Windows.Forms.Label
        Me.txtKmStart = New System.Windows.Forms.TextBox
        Me.lblKmStart = New System.Windows.Forms.Label
        Me.txtReiseZiel = New System.Windows.Forms.TextBox
        Me.lblZiel = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.txtEndeZeit = New System.Windows.Forms.TextBox
        Me.dtpEnde = New System.Windows.Forms.DateTimePicker
        Me.lblEnde = New System.Windows.Forms.Label
        Me.txtStartZeit = New System.Windows.Forms.TextBox
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.lblStartDatum = New System.Windows.Forms.Label
        Me.grdFahrtenbuch = New System.Windows.Forms.DataGrid
        Me.StdFahrtenbuch = New System.Windows.Forms.DataGridTableStyle
        Me.col_0 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.col_1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.col_2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.col_3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.col_4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.col_5 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.col_6 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.col_7 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.cmdEntfernen = New System.Windows.Forms.Button
        Me.cmdDrucken = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.dlgPrintHaupt = New System.Windows.Forms.PrintDialog
        Me.prtDocHaupt = New System.Drawing.Printing.PrintDocument
        Me.grpNeuerEintrag.SuspendLayout()
        CType(Me.grdFahrtenbuch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpNeuerEintrag
        '
        Me.grpNeuerEintrag.Controls.Add(Me.txtBesPers)
        Me.grpNeuerEintrag.Controls.Add(Me.lblBesPersonen)
        Me.grpNeuerEintrag.Controls.Add(Me.txtReiseZweck)
        Me.grpNeuerEintrag.Controls.Add(Me.lblZweck)
        Me.grpNeuerEintrag.Controls.Add(Me.cmdHinzufuegen)
        Me.grpNeuerEintrag.Controls.Add(Me.txtKmEnde)
        Me.grpNeuerEintrag.Controls.Add(Me.lblKmEnde)
        Me.grpNeuerEintrag.Controls.Add(Me.txtKmStart)
        Me.grpNeuerEintrag.Controls.Add(Me.lblKmStart)
        Me.grpNeuerEintrag.Controls.Add(Me.txtReiseZiel)
        Me.grpNeuerEintrag.Controls.Add(Me.lblZiel)
        Me.grpNeuerEintrag.Controls.Add(Me.lblStart)
        Me.grpNeuerEintrag.Controls.Add(Me.txtEndeZeit)
        Me.grpNeuerEintrag.Controls.Add(Me.dtpEnde)
        Me.grpNeuerEintrag.Controls.Add(Me.lblEnde)
        Me.grpNeuerEintrag.Controls.Add(Me.txtStartZeit)
        Me.grpNeuerEintrag.Controls.Add(Me.dtpStart)
        Me.grpNeuerEintrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpNeuerEintrag.Location = New System.Drawing.Point(8, 16)
        Me.grpNeuerEintrag.Name = "grpNeuerEintrag"
        Me.grpNeuerEintrag.Size = New System.Drawing.Size(616, 232)
        Me.grpNeuerEintrag.TabIndex = 2
        Me.grpNeuerEintrag.TabStop = False
        Me.grpNeuerEintrag.Text = "Neuer Eintrag"
        '
        'txtBesPers
        '
        Me.txtBesPers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBesPers.Location = New System.Drawing.Point(120, 200)
        Me.txtBesPers.Name = "txtBesPers"
        Me.txtBesPers.Size = New System.Drawing.Size(272, 20)
        Me.txtBesPers.TabIndex = 8
        Me.txtBesPers.Text = ""
        '
        'lblBesPersonen
        '
        Me.lblBesPersonen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBesPersonen.Location = New System.Drawing.Point(9, 200)
        Me.lblBesPersonen.Name = "lblBesPersonen"
        Me.lblBesPersonen.Size = New System.Drawing.Size(104, 16)
        Me.lblBesPersonen.TabIndex = 17
        Me.lblBesPersonen.Text = "Besuchte Personen"
        '
        'txtReiseZweck
        '
        Me.txtReiseZweck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReiseZweck.Location = New System.Drawing.Point(120, 160)
        Me.txtReiseZweck.Name = "txtReiseZweck"
        Me.txtReiseZweck.Size = New System.Drawing.Size(272, 20)
        Me.txtReiseZweck.TabIndex = 7
        Me.txtReiseZweck.Text = ""
        '
        'lblZweck
        '
        Me.lblZweck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZweck.Location = New System.Drawing.Point(8, 160)
        Me.lblZweck.Name = "lblZweck"
        Me.lblZweck.Size = New System.Drawing.Size(96, 16)
        Me.lblZweck.TabIndex = 16
        Me.lblZweck.Text = "Reisezweck"
        '
        'cmdHinzufuegen
        '
        Me.cmdHinzufuegen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHinzufuegen.Location = New System.Drawing.Point(504, 120)
        Me.cmdHinzufuegen.Name = "cmdHinzufuegen"
        Me.cmdHinzufuegen.Size = New System.Drawing.Size(96, 24)
        Me.cmdHinzufuegen.TabIndex = 9
        Me.cmdHinzufuegen.Text = "Hinzufügen"
        '
        'txtKmEnde
        '
        Me.txtKmEnde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKmEnde.Location = New System.Drawing.Point(504, 72)
        Me.txtKmEnde.Name = "txtKmEnde"
        Me.txtKmEnde.Size = New System.Drawing.Size(96, 20)
        Me.txtKmEnde.TabIndex = 5
        Me.txtKmEnde.Text = ""
        '
        'lblKmEnde
        '
        Me.lblKmEnde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKmEnde.Location = New System.Drawing.Point(424, 74)
        Me.lblKmEnde.Name = "lblKmEnde"
        Me.lblKmEnde.Size = New System.Drawing.Size(64, 16)
        Me.lblKmEnde.TabIndex = 13
        Me.lblKmEnde.Text = "km Stand"
        '
        'txtKmStart
        '
        Me.txtKmStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKmStart.Location = New System.Drawing.Point(504, 24)
        Me.txtKmStart.Name = "txtKmStart"
        Me.txtKmStart.Size = New System.Drawing.Size(96, 20)
        Me.txtKmStart.TabIndex = 2
        Me.txtKmStart.Text = ""
        '
        'lblKmStart
        '
        Me.lblKmStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKmStart.Location = New System.Drawing.Point(424, 26)
        Me.lblKmStart.Name = "lblKmStart"
        Me.lblKmStart.Size = New System.Drawing.Size(64, 16)
        Me.lblKmStart.TabIndex = 11
        Me.lblKmStart.Text = "km Stand"
        '
        'txtReiseZiel
        '
        Me.txtReiseZiel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReiseZiel.Location = New System.Drawing.Point(120, 120)
        Me.txtReiseZiel.Name = "txtReiseZiel"
        Me.txtReiseZiel.Size = New System.Drawing.Size(272, 20)
        Me.txtReiseZiel.TabIndex = 6
        Me.txtReiseZiel.Text = ""
        '
        'lblZiel
        '
        Me.lblZiel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZiel.Location = New System.Drawing.Point(8, 120)
        Me.lblZiel.Name = "lblZiel"
        Me.lblZiel.Size = New System.Drawing.Size(96, 32)
        Me.lblZiel.TabIndex = 9
        Me.lblZiel.Text = "Reiseziel"
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(8, 28)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(47, 16)
        Me.lblStart.TabIndex = 8
        Me.lblStart.Text = "Start"
        '
        'txtEndeZeit
        '
        Me.txtEndeZeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndeZeit.Location = New System.Drawing.Point(328, 72)
        Me.txtEndeZeit.Name = "txtEndeZeit"
        Me.txtEndeZeit.Size = New System.Drawing.Size(64, 20)
        Me.txtEndeZeit.TabIndex = 4
        Me.txtEndeZeit.Text = ""
        Me.txtEndeZeit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtpEnde
        '
        Me.dtpEnde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEnde.Location = New System.Drawing.Point(120, 72)
        Me.dtpEnde.Name = "dtpEnde"
        Me.dtpEnde.Size = New System.Drawing.Size(192, 20)
        Me.dtpEnde.TabIndex = 3
        Me.dtpEnde.Value = New Date(2008, 7, 24, 0, 0, 0, 0)
        '
        'lblEnde
        '
        Me.lblEnde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnde.Location = New System.Drawing.Point(9, 72)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Size = New System.Drawing.Size(47, 16)
        Me.lblEnde.TabIndex = 5
        Me.lblEnde.Text = "Ende"
        '
        'txtStartZeit
        '
        Me.txtStartZeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartZeit.Location = New System.Drawing.Point(328, 24)
        Me.txtStartZeit.Name = "txtStartZeit"
        Me.txtStartZeit.Size = New System.Drawing.Size(64, 20)
        Me.txtStartZeit.TabIndex = 1
        Me.txtStartZeit.Text = ""
        Me.txtStartZeit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtpStart
        '
        Me.dtpStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStart.Location = New System.Drawing.Point(120, 24)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(192, 20)
        Me.dtpStart.TabIndex = 0
        '
        'lblStartDatum
        '
        Me.lblStartDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartDatum.Location = New System.Drawing.Point(9, 26)
        Me.lblStartDatum.Name = "lblStartDatum"
        Me.lblStartDatum.Size = New System.Drawing.Size(47, 16)
        Me.lblStartDatum.TabIndex = 4
        Me.lblStartDatum.Text = "Start"
        '
        'grdFahrtenbuch
        '
        Me.grdFahrtenbuch.AllowSorting = False
        Me.grdFahrtenbuch.CaptionVisible = False
        Me.grdFahrtenbuch.DataMember = ""
        Me.grdFahrtenbuch.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdFahrtenbuch.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdFahrtenbuch.Location = New System.Drawing.Point(8, 264)
        Me.grdFahrtenbuch.Name = "grdFahrtenbuch"
        Me.grdFahrtenbuch.ReadOnly = True
        Me.grdFahrtenbuch.RowHeadersVisible = False
        Me.grdFahrtenbuch.Size = New System.Drawing.Size(616, 216)
        Me.grdFahrtenbuch.TabIndex = 3
        Me.grdFahrtenbuch.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.StdFahrtenbuch})
        Me.grdFahrtenbuch.TabStop = False
        '
        'StdFahrtenbuch
        '
        Me.StdFahrtenbuch.AllowSorting = False
        Me.StdFahrtenbuch.DataGrid = Me.grdFahrtenbuch
        Me.StdFahrtenbuch.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.col_0, Me.col_1, Me.col_2, Me.col_3, Me.col_4, Me.col_5, Me.col_6, Me.col_7})
        Me.StdFahrtenbuch.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.StdFahrtenbuch.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.StdFahrtenbuch.MappingName = "FahrtenbuchAnzeige"
        Me.StdFahrtenbuch.ReadOnly = True
        Me.StdFahrtenbuch.RowHeadersVisible = False
        '
        'col_0
        '
        Me.col_0.Format = ""
        Me.col_0.FormatInfo = Nothing
        Me.col_0.HeaderText = "Start"
        Me.col_0.MappingName = "Start"
        Me.col_0.ReadOnly = True
        Me.col_0.Width = 75
        '
        'col_1
        '
        Me.col_1.Format = ""
        Me.col_1.FormatInfo = Nothing
        Me.col_1.HeaderText = "Ende"
        Me.col_1.MappingName = "Ende"
        Me.col_1.ReadOnly = True
        Me.col_1.Width = 75
        '
        'col_2
        '
        Me.col_2.Format = ""
        Me.col_2.FormatInfo = Nothing
        Me.col_2.HeaderText = "km-Start"
        Me.col_2.MappingName = "km-Start"
        Me.col_2.ReadOnly = True
        Me.col_2.Width = 75
        '
        'col_3
        '
        Me.col_3.Format = ""
        Me.col_3.FormatInfo = Nothing
        Me.col_3.HeaderText = "km-Ende"
        Me.col_3.MappingName = "km-Ende"
        Me.col_3.ReadOnly = True
        Me.col_3.Width = 75
        '
        'col_4
        '
        Me.col_4.Format = ""
        Me.col_4.FormatInfo = Nothing
        Me.col_4.HeaderText = "km-gefahren"
        Me.col_4.MappingName = "km-gefahren"
        Me.col_4.Width = 75
        '
        'col_5
        '
        Me.col_5.Format = ""
        Me.col_5.FormatInfo = Nothing
        Me.col_5.HeaderText = "Reiseziel"
        Me.col_5.MappingName = "Reiseziel"
        Me.col_5.ReadOnly = True
        Me.col_5.Width = 75
        '
        'col_6
        '
        Me.col_6.Format = ""
        Me.col_6.FormatInfo = Nothing
        Me.col_6.HeaderText = "Reisezweck"
        Me.col_6.MappingName = "Reisezweck"
        Me.col_6.ReadOnly = True
        Me.col_6.Width = 75
        '
        'col_7
        '
        Me.col_7.Format = ""
        Me.col_7.FormatInfo = Nothing
        Me.col_7.HeaderText = "Besuchte Personen"
        Me.col_7.MappingName = "Besuchte Personen"
        Me.col_7.Width = 200
        '
        'cmdEntfernen
        '
        Me.cmdEntfernen.Location = New System.Drawing.Point(400, 488)
        Me.cmdEntfernen.Name = "cmdEntfernen"
        Me.cmdEntfernen.Size = New System.Drawing.Size(96, 24)
        Me.cmdEntfernen.TabIndex = 11
        Me.cmdEntfernen.Text = "Entfernen"
        '
        'cmdDrucken
        '
        Me.cmdDrucken.Location = New System.Drawing.Point(288, 488)
        Me.cmdDrucken.Name = "cmdDrucken"
        Me.cmdDrucken.Size = New System.Drawing.Size(96, 24)
        Me.cmdDrucken.TabIndex = 12
        Me.cmdDrucken.Text = "Drucken"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(512, 488)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 24)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "OK"
        '
        'frmFahrtenbuch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(630, 516)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdDrucken)
        Me.Controls.Add(Me.cmdEntfernen)
        Me.Controls.Add(Me.grdFahrtenbuch)
        Me.Controls.Add(Me.grpNeuerEintrag)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmFahrtenbuch"
        Me.Text = "Fahrtenbuch..."
        Me.grpNeuerEintrag.ResumeLayout(False)
        CType(Me.grdFahrtenbuch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
