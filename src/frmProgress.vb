Friend Class frmProgress
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shown by the long analyses, which set pgbAuswertung (0..100) and poll BreakFlag.
	''' </summary>
	Private Sub frmProgress_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		BreakFlag = False
		pgbAuswertung.Value = 0
		cmdBreak.Text = X_EnsLad_cmdBreak
	End Sub

	Private Sub cmdBreak_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBreak.Click
		BreakFlag = True
		Me.Close()
	End Sub
End Class
