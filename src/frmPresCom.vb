' Shows the comment of a sector of the presentation (frmPresenter fills title and text).
Friend Class frmPresCom
	Inherits System.Windows.Forms.Form
End Class
