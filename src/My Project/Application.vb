Namespace My
	' The program starts with the main window frmMain, whose default instance every other form uses.
	Partial Friend Class MyApplication
		<Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
		Protected Overrides Sub OnCreateMainForm()
			Me.MainForm = Global.ScenarioWizard4.frmMain
		End Sub
	End Class
End Namespace
