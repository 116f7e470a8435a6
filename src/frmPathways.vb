Public Class frmPathways

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = frmMain
        frmMain.Show()

    End Sub

    Private Sub frmPathways_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = X_Pathway

    End Sub

    Private Sub frmPathways_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' The text box follows the form, e.g. a 460 × 400 form gives a 423 × 340 box.
        txtTexte.Width = Me.Width - 37
        txtTexte.Height = Me.Height - 60

    End Sub

End Class
