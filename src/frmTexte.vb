''' <summary>
''' Edits the text stored at Texte(DesZ, DesS) inside the main MDI form. Load fills the box from
''' that slot with blnLaden set, so the load itself does not mark the data as changed. On closing,
''' the text is written back with double quotes turned into single quotes. A non-empty text also
''' enables the menu entry for showing comments and sets EssayFlag, while an empty one leaves both
''' unchanged.
''' </summary>
Public Class frmTexte

    Private Sub frmTexte_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strText As String
        strText = txtTexte.Text
        strText = strText.Replace("""", "'")
        Texte(DesZ, DesS) = strText
        If strText <> "" Then
            frmMain.mnuKommentareZeigen.Enabled = True
            EssayFlag = True
        End If

    End Sub


    ''' <summary>
    ''' Set to true only while Load fills the text box, so TextChanged can ignore that assignment.
    ''' </summary>
    Private blnLaden As Boolean

    Private Sub frmTexte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtTexte.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, _
                   System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        blnLaden = True
        txtTexte.Text = Texte(DesZ, DesS)
        blnLaden = False
        txtTexte.Width = Me.Width - 45
        txtTexte.Height = Me.Height - 80
        txtTexte.SelectionStart = 0

    End Sub


    Private Sub txtTexte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTexte.TextChanged
        ' The assignment in Load does not set the modified flag.
        If Not blnLaden Then CimMod = True
    End Sub

    Public Sub New()
        '--------------------------------------------------
        ' Dieser Aufruf is erforderlich, um den Designer 
        '--------------------------------------------------
        InitializeComponent()

        ' Initialisiere alle Komponentenanweisungen im InitializeComponent()aufruf.
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub
    Private Sub frmTexte_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        txtTexte.Width = Me.Width - 45
        txtTexte.Height = Me.Height - 80
    End Sub
End Class
