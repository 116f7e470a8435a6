''' <summary>
''' Start window shown as an MDI child of frmMain. Each activation reloads the three captions from
''' the X_Start_ variables. When first shown, it sizes itself to its contents and stacks logo, name
''' and subtitle with 1.5-height spacing.
''' </summary>
Friend Class frmStart
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        MdiParent = frmMain
        frmMain.Show()
    End Sub

    ''' <summary>
    ''' Activated fires each time the form gains focus, so the captions are reloaded every time, not
    ''' only once.
    ''' </summary>
    Private Sub frmStart_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        lblOrg.Text = X_Start_lblFentezo
        lblName.Text = X_Start_lblEnsys
        lblSubTitle.Text = X_Start_lblProgramm
    End Sub

    '----------------------------------------------------------------------------------------------
    '  SUB:  frmStart_Shown
    '----------------------------------------------------------------------------------------------
    Private Sub frmStart_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown

        ' Uses 1.5 times each row height plus 60, e.g. logo 40, lblOrg 30, lblName 20 and
        ' lblSubTitle 20 give 60+30+30+60 = 180.
        Me.Height = (1.5 * System.Math.Max(PicLogo.Height, lblOrg.Height)) + (1.5 * lblName.Height) + (1.5 * lblSubTitle.Height) + 60
        ' Centres the logo and lblOrg as one block, so lblOrg is placed right after the logo.
        PicLogo.Left = (Me.Width - PicLogo.Width - lblOrg.Width) / 2
        lblOrg.Left = (PicLogo.Left + PicLogo.Width)
        Frame1.Width = Me.Width - (Frame1.Left * 2)
        Frame1.Height = Me.Height - (3 * Frame1.Top)
        lblName.Left = (Frame1.Width - lblName.Width) / 2
        lblSubTitle.Left = (Frame1.Width - lblSubTitle.Width) / 2
        PicLogo.Top = 25
        lblOrg.Top = 35
        ' Places the name below the taller of logo and lblOrg, with half that height left as a
        ' gap.
        lblName.Top = (PicLogo.Top + (1.5 * Math.Max(PicLogo.Height, lblOrg.Height)))
        lblSubTitle.Top = (lblName.Top + (1.5 * lblName.Height))
    End Sub
End Class
