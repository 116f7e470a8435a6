' Shows a grid of rows and columns as HTML in a browser control, and lets the user reorder rows
' and columns, give rows titles and save the page. Load copies the digits of each SznList entry
' into SzenTab, along with each row's original number. Every edit changes SzenTab, Index or
' SznTitel, then calls Tableau() and loads the rebuilt T_Tableau into webTableau. While the form
' is open, the close box of frmSAusgabe is turned off, and closing the form turns it back on.
Option Strict Off
Option Explicit On
Public Class frmTableau
    ''' <summary>
    ''' Row position in SzenTab chosen by cmdTitel1, which cmdTitel2 later uses to find the row's
    ''' original number.
    ''' </summary>
    Dim ScnIdx As Integer
    Private Sub frmTableau_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Titles still equal to the default text, such as X_TableauHeadrow + " 3" (Str puts a
        ' space before positive numbers), are cleared before Protokoll_Fenster runs.
        If EnsZahl = 0 Then
            Dim i As Integer
            For i = 1 To SznZahl
                If SznTitel(i) = X_TableauHeadrow + Str(i) Then SznTitel(i) = ""
            Next i
            Protokoll_Fenster()
        End If
        frmSAusgabe.ControlBox = True
    End Sub

    Private Sub frmTableau_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i, j As Integer

        ' Column 0 holds each row's original number, and row SznZahl+1 is an extra row set to
        ' zeros below.
        ReDim SzenTab(SznZahl + 1, DesZahl)
        ' Titles cannot be edited while EnsZahl is positive.
        If EnsZahl > 0 Then cmdTitel1.Enabled = False

        Top = 20
        Height = frmMain.Height - 170
        Left = ((frmMain.Width - webTableau.Width) \ 2) - 40
        txtTitel.Visible = False
        cmdTitel2.Visible = False
        cmdSort.Text = X_frmTableau_Sort
        cmdSave.Text = X_frmSAusgabe_Speichern
        lblSznWahl.Text = X_frmTableau_lblSznWahl
        lblDesWahl.Text = X_frmTableau_lblDesWahl
        webTableau.Top = 40
        webTableau.Width = Me.Width - 56
        webTableau.Height = Me.Height - 120 - cmdSort.Height
        ' The control row sits 14 pixels below the browser; labels are moved down 3 and combo
        ' boxes 2 to line up with the buttons.
        i = (webTableau.Top + webTableau.Height) + 14
        lblSznWahl.Top = i + 3
        cboSznWahl.Top = i + 2
        cmdLeft.Top = i
        cmdRight.Top = i
        cmdTitel1.Top = i
        cmdSort.Top = i
        cmdSave.Top = i
        lblDesWahl.Top = i + 3
        cboDesWahl.Top = i + 2
        cmdDown.Top = i
        cmdUp.Top = i

        For i = 1 To SznZahl
            SzenTab(i, 0) = i
            For j = 1 To DesZahl
                ' Reads every second character, so SznList(i) = " 1 0 1" gives 1, 0, 1 for columns
                ' 1 to 3.
                SzenTab(i, j) = Val(Mid(SznList(i), 2 * j, 1))
            Next j
        Next i
        For j = 1 To DesZahl
            SzenTab(SznZahl + 1, j) = 0
            ' Index maps a column position to the original column number, starting as the
            ' identity.
            Index(j) = j
        Next j

        For i = 1 To SznZahl
            ' The combo box lists original row numbers, which stay with their rows as they move.
            cboSznWahl.Items.Add(i)
        Next i
        For i = 1 To DesZahl
            cboDesWahl.Items.Add(DesName(i))
        Next i

        Tableau()
        webTableau.DocumentText = T_Tableau
        frmSAusgabe.ControlBox = False
    End Sub

    Private Sub frmTableau_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim i As Integer

        ' Repeats the layout from Load so the browser and control row follow the form's size.
        webTableau.Top = 40
        webTableau.Width = Me.Width - 56
        webTableau.Height = Me.Height - 120 - cmdSort.Height
        i = (webTableau.Top + webTableau.Height) + 14
        lblSznWahl.Top = i + 3
        cboSznWahl.Top = i + 2
        cmdLeft.Top = i
        cmdRight.Top = i
        cmdTitel1.Top = i
        cmdSort.Top = i
        cmdSave.Top = i
        lblDesWahl.Top = i + 3
        cboDesWahl.Top = i + 2
        cmdDown.Top = i
        cmdUp.Top = i
    End Sub

    Private Sub cmdLeft_Click(sender As Object, e As EventArgs) Handles cmdLeft.Click
        Dim i, pos, temp, cboV As Integer

        If cboSznWahl.SelectedIndex = -1 Then Exit Sub
        cboV = CType(cboSznWahl.SelectedItem, Integer)
        ' Finds the current position of the selected row by matching its original number in column
        ' 0.
        For i = 1 To SznZahl
            If SzenTab(i, 0) = cboV Then pos = i
        Next i
        If pos = 1 Then Exit Sub
        ' Starting at 0 moves the original number along with the data.
        For i = 0 To DesZahl
            temp = SzenTab(pos, i)
            SzenTab(pos, i) = SzenTab(pos - 1, i)
            SzenTab(pos - 1, i) = temp
        Next i
        Tableau()
        webTableau.DocumentText = T_Tableau
    End Sub

    Private Sub cmdRight_Click(sender As Object, e As EventArgs) Handles cmdRight.Click
        Dim i, pos, temp, cboV As Integer

        If cboSznWahl.SelectedIndex = -1 Then Exit Sub
        cboV = CType(cboSznWahl.SelectedItem, Integer)
        For i = 1 To SznZahl
            If SzenTab(i, 0) = cboV Then pos = i
        Next i
        ' The last row cannot move further right.
        If pos = SznZahl Then Exit Sub
        For i = 0 To DesZahl
            temp = SzenTab(pos, i)
            SzenTab(pos, i) = SzenTab(pos + 1, i)
            SzenTab(pos + 1, i) = temp
        Next i
        Tableau()
        webTableau.DocumentText = T_Tableau
    End Sub

    Private Sub cmdSort_Click(sender As Object, e As EventArgs) Handles cmdSort.Click
        ' Needs at least three rows to sort.
        If SznZahl < 3 Then Exit Sub
        Dim altScore, i, j, k, newscore, temp, n1, n2 As Integer

        altScore = 0
        ' The score counts neighbouring rows whose values differ in each column, so 1,0,1 scores 2
        ' and 1,1,0 scores 1.
        For i = 1 To DesZahl
            For j = 1 To SznZahl - 1
                If SzenTab(j, i) <> SzenTab(j + 1, i) Then altScore += 1
            Next j
        Next i
        Randomize()
        For k = 1 To 300
            ' n1 and n2 may be equal, in which case the swap changes nothing.
            n1 = Int(SznZahl * Rnd() + 1)
            n2 = Int(SznZahl * Rnd() + 1)
            For i = 0 To DesZahl
                temp = SzenTab(n1, i)
                SzenTab(n1, i) = SzenTab(n2, i)
                SzenTab(n2, i) = temp
            Next i
            newscore = 0
            For i = 1 To DesZahl
                For j = 1 To SznZahl - 1
                    If SzenTab(j, i) <> SzenTab(j + 1, i) Then newscore += 1
                Next j
            Next i
            ' A swap that raises the score is undone; swaps that keep it the same are kept, so
            ' equal orders can keep changing.
            If newscore > altScore Then
                For i = 0 To DesZahl
                    temp = SzenTab(n1, i)
                    SzenTab(n1, i) = SzenTab(n2, i)
                    SzenTab(n2, i) = temp
                Next i
            Else
                altScore = newscore
            End If
        Next k
        Tableau()
        webTableau.DocumentText = T_Tableau
    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        Dim i, pos, temp, cboV As Integer

        If cboDesWahl.SelectedIndex = -1 Then Exit Sub
        ' The combo index plus one is the original column number, which is found in Index to get
        ' the current position.
        cboV = CType(cboDesWahl.SelectedIndex + 1, Integer)
        For i = 1 To DesZahl
            If Index(i) = cboV Then pos = i
        Next i
        If pos = DesZahl Then Exit Sub
        temp = Index(pos + 1)
        Index(pos + 1) = Index(pos)
        Index(pos) = temp
        ' Column 0 is never swapped, because pos is always at least 1 here.
        For i = 1 To SznZahl
            temp = SzenTab(i, pos)
            SzenTab(i, pos) = SzenTab(i, pos + 1)
            SzenTab(i, pos + 1) = temp
        Next i
        Tableau()
        webTableau.DocumentText = T_Tableau
    End Sub

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        Dim i, pos, temp, cboV As Integer

        If cboDesWahl.SelectedIndex = -1 Then Exit Sub
        cboV = CType(cboDesWahl.SelectedIndex + 1, Integer)
        For i = 1 To DesZahl
            If Index(i) = cboV Then pos = i
        Next i
        ' The first column cannot move further left.
        If pos = 1 Then Exit Sub
        temp = Index(pos - 1)
        Index(pos - 1) = Index(pos)
        Index(pos) = temp
        For i = 1 To SznZahl
            temp = SzenTab(i, pos)
            SzenTab(i, pos) = SzenTab(i, pos - 1)
            SzenTab(i, pos - 1) = temp
        Next i
        Tableau()
        webTableau.DocumentText = T_Tableau
    End Sub

    Private Sub cmdTitel1_Click(sender As Object, e As EventArgs) Handles cmdTitel1.Click
        Dim i, cboV As Integer

        If cboSznWahl.SelectedIndex = -1 Then Exit Sub
        txtTitel.Visible = True
        cmdTitel2.Visible = True
        ' Centres the title box and its confirm button on the form.
        txtTitel.Left = (Me.Width - 350) / 2
        cmdTitel2.Left = txtTitel.Left + txtTitel.Width + 10
        cboV = CType(cboSznWahl.SelectedItem, Integer)
        For i = 1 To SznZahl
            If SzenTab(i, 0) = cboV Then ScnIdx = i
        Next i
        ' Titles are stored by original row number, so each one stays with its row however the
        ' rows are ordered.
        txtTitel.Text = SznTitel(SzenTab(ScnIdx, 0))
        txtTitel.Focus()
    End Sub

    Private Sub cmdTitel2_Click(sender As Object, e As EventArgs) Handles cmdTitel2.Click
        ' Writes to the row found by cmdTitel1 and hides the editor again.
        SznTitel(SzenTab(ScnIdx, 0)) = txtTitel.Text
        txtTitel.Visible = False
        cmdTitel2.Visible = False
        Tableau()
        webTableau.DocumentText = T_Tableau
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = frmMain
    End Sub

    ''' <summary>
    ''' Writes the HTML shown in the browser to the chosen .htm file.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        On Error GoTo ErrHandler
        Dim FNum As Integer
        dlgFileSave.FileName = ""
        dlgFileSave.Filter = "htm-Files|*.htm"
        dlgFileSave.FilterIndex = 1
        dlgFileSave.Title = "Save tableau"
        If dlgFileSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        FNum = FreeFile()
        FileOpen(FNum, dlgFileSave.FileName, OpenMode.Output)
        Print(FNum, webTableau.DocumentText)
        FileClose(FNum)
        Exit Sub

' Reports the Speicherfehler message and closes the file number so it is released.
ErrHandler:
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
        FileClose(FNum)

    End Sub
End Class
