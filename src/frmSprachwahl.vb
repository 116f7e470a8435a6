''' <summary>
''' Lets the user pick German, English or Spanish, stores the choice in Sprache as 1, 2 or 3, and
''' closes only once Sprache is above zero. The three check boxes act as one exclusive group,
''' because checking any of them unchecks the other two. Load sizes the group box and form around
''' the prompt label and centres the image and OK button. The constructor makes the form an MDI
''' child of frmMain and shows frmMain.
''' </summary>
Friend Class frmSprachwahl
    Inherits System.Windows.Forms.Form

    Private Sub frmSprachwahl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Leaves the label's left offset as an equal margin on both sides, e.g. label Left 12 and
        ' Width 300 give 324.
        GroupBox.Width = lblSprachwahl.Width + 2 * lblSprachwahl.Left
        Me.Width = GroupBox.Width + 2 * GroupBox.Left

        ' Vertically centres Image1 on lblScenWiz, e.g. label height 40 and image height 32 give
        ' an offset of 4.
        Image1.Top = lblScenWiz.Top + ((lblScenWiz.Height - Image1.Height) / 2)
        cmdOK.Left = ((GroupBox.Width - cmdOK.Width) / 2)

        chkSpanisch.Text = "Espa" + Chr(241) + "ol"
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' Since the check handlers leave at most one box checked, at most one of these assignments
        ' takes effect.
        If chkDeutsch.Checked = True Then
            Sprache = 1
        End If
        If chkEnglisch.Checked = True Then
            Sprache = 2
        End If
        If chkSpanisch.Checked Then
            Sprache = 3
        End If
        ' With no box checked, Sprache keeps its earlier value, so the form stays open unless that
        ' value is already above zero.
        If Sprache > 0 Then
            Me.Close()
        End If

    End Sub

    Private Sub chkDeutsch_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDeutsch.CheckStateChanged
        If chkDeutsch.Checked = True Then
            ' Unchecking the other boxes fires their handlers too, but those act only when their
            ' box is checked, so no loop results.
            chkEnglisch.Checked = False
            chkSpanisch.Checked = False
        End If

    End Sub

    Private Sub chkEnglisch_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEnglisch.CheckedChanged
        If chkEnglisch.Checked = True Then
            chkDeutsch.Checked = False
            chkSpanisch.Checked = False
        End If

    End Sub

    Private Sub chkSpanisch_CheckStateChanged(sender As Object, e As EventArgs) Handles chkSpanisch.CheckStateChanged
        If chkSpanisch.Checked Then
            chkDeutsch.Checked = False
            chkEnglisch.Checked = False
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        MdiParent = frmMain
        frmMain.Show()
    End Sub
End Class
