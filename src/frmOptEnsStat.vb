' Options dialog that sizes and labels itself on load, then on OK copies three option states into
' the shared flags GrafFlag, AbsFlag and GewFlag and calls Statistik.
Option Strict Off
Option Explicit On
Friend Class frmOptEnsStat
    Inherits System.Windows.Forms.Form
    Private Sub Frame1_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)

    End Sub
    Private Sub frmOptEnsStat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Width = 705
        Height = 260
        ' Centering uses the preset 260 height, because Height is only recalculated below.
        Top = CInt((frmMain.Height - Height) / 3)
        Left = CInt((frmMain.Width - Width) / 2)

        'Fenster rahmen und Steuerelement-Labels mit Texten Ausgeben

        Height = cmdOK.Top + cmdOK.Height + 2 * SystemInformation.CaptionHeight
        Me.Text = X_frmOptEnsStat
        optGew.Text = X_frmOptEnsStat_optGew
        optUng.Text = X_frmOptEnsStat_optUng
        optAbs.Text = X_frmOptEnsStat_optAbs
        optRel.Text = X_frmOptEnsStat_optRel
        optText.Text = X_frmOptEnsStat_optText
        optGraf.Text = X_frmOptEnsStat_optGraf
        ' With OptWeight at 1 and EnsZahl at 0, optUng is forced on and optGew locked, so GewFlag
        ' can only end up False.
        If OptWeight = 1 And EnsZahl = 0 Then
            optUng.Checked = True
            optGew.Enabled = False
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' The flags are set before Statistik is called.
        GrafFlag = optGraf.Checked
        AbsFlag = optAbs.Checked
        GewFlag = optGew.Checked
        Close()
        Statistik()

    End Sub
End Class
