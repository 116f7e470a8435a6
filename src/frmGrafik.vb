' Shows a graphic chosen by the shared GraphType value, so GraphType must be set before this form
' loads. On each paint, 1 runs GrafikTool and 2 runs SystemGrid. Loading minimizes frmSAusgabe and
' frmEdit, and closing restores them.
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmGrafik
	Inherits System.Windows.Forms.Form
	
	'*************************************************************
	'*                           Grafik
	'*            (Anzeige der Grafiken ueber Zufallsmatrix)
	'*************************************************************
	
	Private Sub frmGrafik_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		'Grafik_Click
		frmSAusgabe.WindowState = System.Windows.Forms.FormWindowState.Normal
		frmEdit.WindowState = System.Windows.Forms.FormWindowState.Normal
		' If both frmEdit and frmSchritt are visible, frmSchritt is focused last and keeps the
		' focus.
		If frmEdit.Visible Then
			frmEdit.Focus()
		End If
		If frmSchritt.Visible Then
			frmSchritt.Focus()
		End If
	End Sub
	
	Private Sub frmGrafik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'Grafik-Fenster
		Me.Text = X_frmGrafik
		Me.Top = 30
		' The system grid takes its size once; SystemGrid only narrows it, so repaints settle.
		If GraphType = 2 Then
			' Only the system grid is sized from frmMain; for example, a main window 1000 high
			' gives a graphic window 800 high.
			Me.Height = 0.8 * frmMain.Height
			Me.Width = 0.9 * frmMain.Width
		End If
		frmSAusgabe.WindowState = FormWindowState.Minimized
		frmEdit.WindowState = FormWindowState.Minimized
	End Sub
	
	Private Sub frmGrafik_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDoubleClick
		'Grafik
	End Sub

	Private Sub frmGrafik_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

		' Any other GraphType paints nothing.
		Select Case GraphType
			Case 1
				GrafikTool()
			Case 2
				SystemGrid()
		End Select

	End Sub
End Class
