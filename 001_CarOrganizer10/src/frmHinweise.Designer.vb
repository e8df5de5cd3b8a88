Partial Class frmHinweise
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Die Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHinweise))
        Me.chkHinweiseAnzeigen = New System.Windows.Forms.CheckBox()
        Me.picBild = New System.Windows.Forms.PictureBox()
        Me.lblHinweisText = New System.Windows.Forms.Label()
        Me.imgHinweise = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkHinweiseAnzeigen
        '
        Me.chkHinweiseAnzeigen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHinweiseAnzeigen.Location = New System.Drawing.Point(16, 176)
        Me.chkHinweiseAnzeigen.Name = "chkHinweiseAnzeigen"
        Me.chkHinweiseAnzeigen.Size = New System.Drawing.Size(360, 32)
        Me.chkHinweiseAnzeigen.TabIndex = 0
        Me.chkHinweiseAnzeigen.Text = "Hinweise beim Starten anzeigen"
        '
        'picBild
        '
        Me.picBild.Image = CType(resources.GetObject("picBild.Image"), System.Drawing.Image)
        Me.picBild.Location = New System.Drawing.Point(16, 16)
        Me.picBild.Name = "picBild"
        Me.picBild.Size = New System.Drawing.Size(75, 71)
        Me.picBild.TabIndex = 1
        Me.picBild.TabStop = False
        '
        'lblHinweisText
        '
        Me.lblHinweisText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweisText.Location = New System.Drawing.Point(8, 96)
        Me.lblHinweisText.Name = "lblHinweisText"
        Me.lblHinweisText.Size = New System.Drawing.Size(368, 72)
        Me.lblHinweisText.TabIndex = 2
        Me.lblHinweisText.Text = "Haben Sie schon Winterreifen aufgezogen?...Wenn die Temperaturen dauerhaft unter 8" & _
        "°C sinken, sollten Sie nur noch mit Winterreifen fahren."
        '
        'imgHinweise
        '
        Me.imgHinweise.ImageSize = New System.Drawing.Size(75, 71)
        Me.imgHinweise.ImageStream = CType(resources.GetObject("imgHinweise.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgHinweise.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(272, 224)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 24)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'frmHinweise
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(378, 264)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblHinweisText)
        Me.Controls.Add(Me.picBild)
        Me.Controls.Add(Me.chkHinweiseAnzeigen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmHinweise"
        Me.ShowInTaskbar = False
        Me.Text = "Hinweis"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents chkHinweiseAnzeigen As System.Windows.Forms.CheckBox
    Friend WithEvents picBild As System.Windows.Forms.PictureBox
    Friend WithEvents lblHinweisText As System.Windows.Forms.Label
    Friend WithEvents imgHinweise As System.Windows.Forms.ImageList
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
