' Fills the info window's three labels with localized text, then sizes the window around them and
' centers it by frmMain's size.
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmInfo
	Inherits System.Windows.Forms.Form
	
	Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'Form aufbauen
		Me.Text = X_Info
		lblInfo1.Text = X_Info_lblInfo1
		lblInfo2.Text = X_Info_lblInfo2
		lblInfo3.Text = X_Info_lblInfo3
		
		' Widest label plus a 50 margin, e.g. widths 300, 400 and 200 give 450.
		Me.Width = System.Math.Max(lblInfo1.Width, System.Math.Max(lblInfo2.Width, lblInfo3.Width)) + 50
		lblInfo1.Left = CInt((Me.Width - lblInfo1.Width) / 2)
		' The second label sits 15 left of true center.
		lblInfo2.Left = CInt((Me.Width - lblInfo2.Width) / 2 - 15)
		lblInfo3.Left = CInt((Me.Width - lblInfo3.Width) / 2)
		Me.Height = lblInfo1.Height + lblInfo2.Height + lblInfo3.Height + 50
		
		lblInfo1.Top = 20
		lblInfo2.Top = lblInfo1.Height + 40
		lblInfo3.Top = lblInfo1.Height + lblInfo2.Height + 50
		
		
		' Uses only frmMain's width and height, not its position, then shifts 50 up and left.
		Me.Left = CInt((frmMain.Width - Me.Width) / 2 - 50)
		Me.Top = CInt((frmMain.Height - Me.Height) / 2 - 50)
	End Sub
	
End Class
