Friend Class frmMain
	Inherits System.Windows.Forms.Form

	Public Sub CimLadenPro()
	End Sub

	Public Sub DzlLadenPro()
	End Sub

	Public Sub ScwLadenPro()
	End Sub

	Public Sub Import_Post()
	End Sub
End Class
