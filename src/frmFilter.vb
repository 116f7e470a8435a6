' Reads a threshold into the global WTmin, closes itself, then calls Exec_Filter.
Option Strict Off
Option Explicit On
Friend Class frmFilter
	Inherits System.Windows.Forms.Form
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' Val turns non-numeric text into 0. CInt rounds half to even, so 2.5 becomes 2.
		WTmin = CInt(Val(Me.txtFilter.Text))
		Me.Close()
		Exec_Filter()
	End Sub
	
	Private Sub frmFilter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Width = 280
		Me.Height = 185
		Me.Top = CInt((frmMain.Height - Me.Height) / 3)
		Me.Left = CInt((frmMain.Width - Me.Width) / 2)
		
		Me.Text = X_Filter_frm
		lblFilter.Text = X_Filter_lbl
	End Sub
End Class
