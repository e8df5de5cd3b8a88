Option Strict Off
Option Explicit On
Partial Class frmAuswertung
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents mnuDatei As System.Windows.Forms.MenuItem
	Friend WithEvents mnuDrucken As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBeenden As System.Windows.Forms.MenuItem
	Friend WithEvents mnuExtras As System.Windows.Forms.MenuItem
	Friend WithEvents mnuZeitraum As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMonat As System.Windows.Forms.MenuItem
	Friend WithEvents mnuJahr As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAnsicht As System.Windows.Forms.MenuItem
	Friend WithEvents mnuKraftstVerbr As System.Windows.Forms.MenuItem
	Friend WithEvents mnuGesamt As System.Windows.Forms.MenuItem
	Friend WithEvents mnuOptionen As System.Windows.Forms.MenuItem
    Friend WithEvents picGrafik As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdDrucken As System.Windows.Forms.Button
    Friend WithEvents lblAuswertung As System.Windows.Forms.Label
    Friend WithEvents grpUebersicht As System.Windows.Forms.GroupBox
    Friend WithEvents lblDurchSchnVerbrWert As System.Windows.Forms.Label
    Friend WithEvents lblMaxVerbr As System.Windows.Forms.Label
    Friend WithEvents lblMaxVerbrWert As System.Windows.Forms.Label
    Friend WithEvents lblMaxVerbrEinheit As System.Windows.Forms.Label
    Friend WithEvents lblMinVerbr As System.Windows.Forms.Label
    Friend WithEvents lblMinVerbrWert As System.Windows.Forms.Label
    Friend WithEvents lblMinVerbrEinheit As System.Windows.Forms.Label
    Friend WithEvents lblGesamtKost As System.Windows.Forms.Label
    Friend WithEvents lblGesamtKostWaehr As System.Windows.Forms.Label
    Friend WithEvents lblGesamtKostWert As System.Windows.Forms.Label
    Friend WithEvents lblKostDurchSchn As System.Windows.Forms.Label
    Friend WithEvents lblKostDurchSchnWert As System.Windows.Forms.Label
    Friend WithEvents lblKostDurchSchnWaehr As System.Windows.Forms.Label
    Friend WithEvents lblDurchSchnVerbr As System.Windows.Forms.Label
    Friend WithEvents lblDurchSchnVerbrEinheit As System.Windows.Forms.Label
    Friend WithEvents mnuAuswertung As System.Windows.Forms.MainMenu
    Friend WithEvents prtDocAusw As System.Drawing.Printing.PrintDocument
    Friend WithEvents dlgPrintAusw As System.Windows.Forms.PrintDialog
#End Region 
End Class
