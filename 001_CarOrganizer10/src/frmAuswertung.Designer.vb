Option Strict Off
Option Explicit On
Partial Public Class frmAuswertung
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' InitializeComponent must run before any control field is used, or those fields are still
	''' Nothing.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only on an explicit Dispose call, never from
		' finalization. The Nothing check covers forms whose designer code added nothing to the
		' container.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs whether Disposing is True or False, so the base form always frees its window handle
		' and controls.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer

	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' WithEvents lets handlers elsewhere in the class use Handles clauses. Assigning a new control
	''' to a field moves those handlers to it.
	''' </summary>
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
