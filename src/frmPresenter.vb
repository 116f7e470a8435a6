''' <summary>
''' Presents one loaded model in an MDI child window with six menu buttons. Each button opens a view
''' built from controls made at load time or painted straight onto the form: a text page, a
''' descriptor list, a clickable matrix of database nodes, a tableau, a list of stored scenarios and
''' an editable scenario grid. The integer cmdIndex records the open view (1 text, 2 descriptors, 3
''' database, 4 tableau, 5 scenario list, 6 scenario grid); CheckOut reads it to tear that view down
''' before another opens, and the click and paint handlers read it to decide whether they apply. The
''' grid keeps the chosen option per descriptor in Scn, label geometry in PX, PY, PXC, PYC, dx and
''' dy, and a focus state (FocusStatus, FocusDes, FocusMode) that PaintArrows and
''' PaintOutgoingArrows use to draw incoming or outgoing impacts.
''' </summary>
Public Class frmPresenter
    Public lblTitel As Label
    ''' <summary>
    ''' Grid title, set by cmdScen_Click or cmdMyScenario_Click before CheckScenario copies it into
    ''' lblTitel.
    ''' </summary>
    Dim Titel As String
    ''' <summary>
    ''' Stays False until Load has built the dynamic labels, so frmPresenter_Resize, which can fire
    ''' earlier, skips positioning them.
    ''' </summary>
    Dim Estab As Boolean = False
    ''' <summary>
    ''' Code of the open view (see the class overview); it is 0 after Load and after CheckOut closes
    ''' the descriptor list.
    ''' </summary>
    Dim cmdIndex As Integer
    Dim webAbout As WebBrowser
    Dim webDisplay As WebBrowser
    Public txtAbout As TextBox
    ''' <summary>
    ''' Set by PaintDatabase and read by Database_Click to invert its layout: WT is the name column
    ''' width, f the row half-pitch and circle size, s the column width.
    ''' </summary>
    Dim WT, f, s As Integer
    ''' <summary>
    ''' Row and column of the node last clicked in the database view; PaintDatabase fills that node
    ''' yellow. Both are reset to 0 when the view opens, so nothing is highlighted at first.
    ''' </summary>
    Dim CurCol, CurRow As Integer
    ''' <summary>
    ''' Copy of Texte with line feeds turned into &lt;br&gt; for HTML display; column 0 holds a
    ''' descriptor's own text, column j the text for the pair (i, j).
    ''' </summary>
    Dim Txt(,) As String
    ''' <summary>
    ''' Node(i, j) is True where PaintDatabase drew a circle, so Database_Click builds a table only
    ''' for drawn nodes.
    ''' </summary>
    Dim Node(,) As Boolean
    Public cmdScen() As Button
    Public lblBalance As Label
    ''' <summary>
    ''' Display text of each scenario button, including any "(a)", "(b)" suffix; lblDes_Click uses
    ''' it to retitle the grid when the edited options match a stored scenario.
    ''' </summary>
    Public ScenTit() As String
    ''' <summary>
    ''' Feeds the fit factor in CheckScenario; starts at 50, is changed in steps of 5 by the + and -
    ''' labels, and drops by 5 whenever the cells need no shrinking.
    ''' </summary>
    Dim ScaleFac As Integer
    Public lblDes() As Label
    Public lblVar() As Label
    Public lblControl() As Label
    Public lblCheck As Label
    Public lblSave As Label
    Public lblStory As Label
    Public lblOutIn As Label
    Public lblDrivers As Label
    Public lblScalePlus As Label
    Public lblScaleMinus As Label
    Public txtExplan As TextBox
    ''' <summary>
    ''' Chosen option number per descriptor (index 1..DesZahl) for the grid on screen; rebuilt by
    ''' cmdScen_Click and cmdMyScenario_Click and cycled by lblDes_Click.
    ''' </summary>
    Dim Scn() As Integer

    ''' <summary>
    ''' Clicks on the bare form matter only in the database view, where the matrix is painted on the
    ''' form rather than made of controls.
    ''' </summary>
    Private Sub frmPresenter_Click(sender As Object, e As EventArgs) Handles Me.Click
        If cmdIndex = 3 Then Database_Click()
    End Sub

    Private Sub frmPresenter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim h, k, m As Integer
        Dim LI As Integer

        ' lblVar also serves as the option list in the descriptor view, and CheckOut hides
        ' lblVar(1..ZusZahlM), so it gets at least 9 entries even when DesZahl is smaller.
        LI = DesZahl
        If LI < 9 Then LI = 9  'Anzahl der Einstellwerte
        ReDim lblDes(DesZahl) 'Descriptor Properties
        ReDim lblVar(LI)  'Variables Properties
        ReDim lblControl(DesZahl) 'Lable Properties
        ' The 100 spare slots let lblSave_Click add buttons for saved scenarios at index SznZahl
        ' after it raises the count.
        ReDim cmdScen(SznZahl + 100) 'Scenarios
        ReDim ScenTit(SznZahl + 100) 'Scenarios

        Me.Text = X_Pres_Titel
        Me.BackColor = Color.LightGray
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        Me.Height = frmMain.Height - 120
        Me.Width = frmMain.Width - 100
        cmdAbout.Text = X_PresMenuAbout
        cmdDescriptors.Text = X_PresMenuDes
        cmdDatabase.Text = X_PresMenuData
        cmdTableau.Text = X_PresMenuTab
        cmdInside.Text = X_PresMenuInside
        cmdMyScenario.Text = X_PresMenuMy

        'Title Label
        lblTitel = New Label
        With lblTitel
            .Parent = Me
            .Font = New Font("Arial", Int(1.3 * SGrad), FontStyle.Bold)
            .BackColor = Color.DarkKhaki
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .Top = 25
            .Visible = False
            .AutoSize = True
        End With

        'WebBrowser for Description Texts (About)
        webAbout = New WebBrowser
        With webAbout
            .Parent = Me
            .Visible = False
        End With
        txtAbout = New TextBox
        With txtAbout
            .Parent = Me
            .Font = New Font("Arial", SGrad)
            .ReadOnly = True
            .BackColor = Color.White
            .AutoSize = False
            .Multiline = True
            .WordWrap = True
            .ScrollBars = ScrollBars.Vertical
            .Left = 250
            .Width = Me.Width - 300
            .Top = 70
            .Height = Me.Height - 200
            .Visible = False
        End With

        'WebBrowser for Comments (Database)
        webDisplay = New WebBrowser
        With webDisplay
            .Parent = Me
            .Left = 400
            .Width = Me.Width - .Left - 100
            .Visible = False
        End With

        ' m tracks runs of equal titles: 96 means no suffix, and 97 to 122 become "a" to "z"
        ' through Chr. For titles A, A, B the buttons read "A (a)", "A (b)", "B".
        m = 96

        'Scenario Indices
        For i = 1 To SznZahl
            cmdScen(i) = New Button
            With cmdScen(i)
                .Parent = Me
                .Parent.Controls.Add(cmdScen(i))
                .AutoSize = True
                .FlatStyle = FlatStyle.Popup
                .BackColor = Color.Silver
                .TabIndex = i
                .Font = New Font("Arial", Int(1.25 * SGrad), FontStyle.Bold)
                ' A title equal to the previous non-empty one continues the run; anything else
                ' restarts it at 96.
                If i > 1 And SznTitel(i) = SznTitel(i - 1) And SznTitel(i) <> "" Then
                    m = m + 1
                Else
                    m = 96
                End If
                ' The look-ahead gives the first of a run "(a)" so the whole run is lettered; once
                ' m reaches 123 the suffix is dropped.
                If i < SznZahl And SznTitel(i) = SznTitel(i + 1) And SznTitel(i) <> "" And m = 96 Then m = 97
                ' Str puts a space before the number, so an untitled third scenario reads "No. 3".
                If SznTitel(i) <> "" Then .Text = SznTitel(i) Else .Text = "No." + Str(i)
                If m > 96 And m < 123 Then .Text = .Text + " (" + Chr(m) + ")"
                ScenTit(i) = .Text
                ' One shared handler serves all scenario buttons; cmdScen_Click finds the button's
                ' index by reference.
                AddHandler .Click, AddressOf cmdScen_Click
                .Visible = False
            End With
        Next i

        'Check Button
        lblCheck = New Label
        With lblCheck
            .Parent = Me
            .BackColor = Color.DarkSlateGray
            .ForeColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .Text = X_PresConsCheck1
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            ' The bottom labels sit 25 pixels above the client bottom; frmPresenter_Resize repeats
            ' this placement.
            .Top = Me.ClientRectangle.Height - .Height - 25
            AddHandler .Click, AddressOf lblCheck_Click 'Steuerung ConsistencyCheck
            .Visible = False
        End With

        'Save Button nach ConsCheck
        lblSave = New Label
        With lblSave
            .Parent = Me
            .BackColor = Color.DarkSlateGray
            .ForeColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .Width = lblCheck.Width
            .Height = lblCheck.Height
            .Text = X_PresSave
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            .Top = Me.ClientRectangle.Height - .Height - 25
            AddHandler .Click, AddressOf lblSave_Click
            .Visible = False
        End With

        'Justification Button
        lblDrivers = New Label
        With lblDrivers
            .Parent = Me
            .BackColor = Color.DarkSlateGray
            .ForeColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .Height = lblCheck.Height
            .Text = X_ScenJust 'Justification
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            .Top = Me.ClientRectangle.Height - .Height - 25
            AddHandler .Click, AddressOf lblDrivers_Click 'Overall Justification
            .Visible = False
        End With

        'Story Button
        lblStory = New Label
        With lblStory
            .Parent = Me
            .BackColor = Color.DarkSlateGray
            .ForeColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = False
            .Text = "Story"
            .Width = lblCheck.Width
            .Height = lblCheck.Height
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            .Top = Me.ClientRectangle.Height - .Height - 25
            AddHandler .Click, AddressOf lblStory_Click
            .Visible = False
        End With

        'Scale Plus Button
        lblScalePlus = New Label
        With lblScalePlus
            .Parent = Me
            .BackColor = Color.DarkSlateGray
            .ForeColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .Text = "+"
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            ' The + and - labels sit side by side at the right edge, and lblOutIn is placed one
            ' more width to their left.
            .Left = Me.Width - 2 * .Width - 40
            .Top = Me.ClientRectangle.Height - lblCheck.Height - 25
            AddHandler .Click, AddressOf lblScalePlus_Click
            .Visible = False
        End With

        'Scale Minus Button
        lblScaleMinus = New Label
        With lblScaleMinus
            .Parent = Me
            .BackColor = Color.DarkSlateGray
            .ForeColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = False
            .Width = lblScalePlus.Width
            .Height = lblScalePlus.Height
            .Text = "-"
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            .Left = Me.Width - .Width - 35
            .Top = Me.ClientRectangle.Height - lblCheck.Height - 25
            AddHandler .Click, AddressOf lblScaleMinus_Click
            .Visible = False
        End With

        'Incoming Outcoming Button
        lblOutIn = New Label
        With lblOutIn
            .Parent = Me
            .BackColor = Color.DarkSlateGray
            .ForeColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .Text = "> <"
            .Height = lblCheck.Height
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            .Top = Me.ClientRectangle.Height - lblCheck.Height - 25
            .Left = Me.Width - 3 * lblScalePlus.Width - 40
            AddHandler .Click, AddressOf lblOutIn_Click 'Switch Incoming / outcoming
            .Visible = False
        End With
        ' Arrows start in the incoming direction.
        FocusMode = 1

        'cIM Balance
        lblBalance = New Label
        With lblBalance
            .Parent = Me
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = ContentAlignment.MiddleCenter
            .AutoSize = True
            .Font = New Font("Arial", SGrad, FontStyle.Bold)
            .BackColor = Color.DarkBlue
            .ForeColor = Color.White
            AddHandler .Click, AddressOf lblBalance_Click
            .Visible = False
        End With

        'Explan
        txtExplan = New TextBox
        With txtExplan
            .Parent = Me
            .Multiline = True
            .ScrollBars = ScrollBars.Vertical
            .WordWrap = True
            .ReadOnly = True
            .BackColor = Color.White
            .Font = New Font("Arial", SGrad)
            .Height = Me.Height \ 3
            .Visible = False
        End With

        'Descriptor Labels
        For i = 1 To DesZahl
            lblDes(i) = New Label
            With lblDes(i)
                .Parent = Me
                .BorderStyle = BorderStyle.FixedSingle
                .AutoSize = False
                .UseMnemonic = False
                .Font = New Font("Arial", CInt(CInt(1 * SGrad)), FontStyle.Bold)
                AddHandler .Click, AddressOf lblDes_Click
                .Visible = False
            End With
        Next i

        'Variable / Haken Labels
        For i = 1 To LI
            lblVar(i) = New Label
            With lblVar(i)
                .Parent = Me
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = Color.Beige
                .AutoSize = False
                .UseMnemonic = False
                .Font = New Font("Arial", SGrad)
                ' MouseDown and MouseUp show and hide txtLong with the label's full text while the
                ' button is held.
                AddHandler .MouseDown, AddressOf lblVar_MouseDown
                AddHandler .MouseUp, AddressOf lblVar_MouseUp
                .Visible = False
            End With
        Next i
        txtLong.Font = New Font("Arial", SGrad)

        'Control Labels
        For i = 1 To DesZahl
            lblControl(i) = New Label
            With lblControl(i)
                .Parent = Me
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = Color.DarkCyan
                .ForeColor = Color.White
                .AutoSize = True
                .TextAlign = ContentAlignment.MiddleCenter
                .Font = New Font("Arial", SGrad, FontStyle.Bold)
                AddHandler .Click, AddressOf lblControl_Click
                .Visible = False
            End With
        Next i

        grpPresenter.Left = 10
        grpPresenter.Top = 10
        grpPresenter.Height = Me.ClientRectangle.Height - 20
        h = cmdAbout.Height
        ' Six buttons share the group height with seven equal gaps: for a group 700 high and
        ' buttons 30 high, k = (700 - 180) \ 7 = 74, so the tops are 74, 178, 282 and so on.
        k = (grpPresenter.Height - 6 * h) \ 7
        cmdAbout.Top = k
        cmdDescriptors.Top = 2 * k + h
        cmdDatabase.Top = 3 * k + 2 * h
        cmdTableau.Top = 4 * k + 3 * h
        cmdInside.Top = 5 * k + 4 * h
        cmdMyScenario.Top = 6 * k + 5 * h
        grpPresenter.Visible = True

        'Enable / Disable Buttons
        'About
        If Texte(0, 0) = "" Then
            cmdAbout.Enabled = False
            cmdAbout.BackColor = Color.Gray
        End If

        'Scenarios
        If SznZahl = 0 Or SznZahl > 50 Then 'limits the number of scenarios to 50 cmdInside/cmdTableau
            If SznZahl > 50 Then MsgBox("Max. 50 scenarios")
            cmdTableau.Enabled = False
            cmdInside.Enabled = False
            cmdTableau.BackColor = Color.Gray
            cmdInside.BackColor = Color.Gray
        End If

        Me.VScroll = True
        ' From here on, Resize may position the dynamic labels.
        Estab = True
        cmdIndex = 0
        ScaleFac = 50
        Titel = ""
    End Sub

    Private Sub cmdAbout_Click(sender As Object, e As EventArgs) Handles cmdAbout.Click
        ' CheckOut must run while cmdIndex still names the previous view, since it hides only that
        ' view's controls.
        CheckOut()
        txtAbout.Width = Me.Width - 300
        ' Text that begins exactly with "<html>" (case-sensitive) goes into the browser control;
        ' anything else is shown as plain text.
        If Mid(Texte(0, 0), 1, 6) = "<html>" Then
            With webAbout
                .Left = 250
                .Width = Me.Width - 300
                .Top = 70
                .Height = Me.Height - 200
                .Visible = True
                .DocumentText = Texte(0, 0)
            End With
        Else
            With txtAbout
                .Visible = True
                .Text = Texte(0, 0)
            End With
        End If

        cmdIndex = 1
    End Sub

    Private Sub cmdDatabase_Click(sender As Object, e As EventArgs) Handles cmdDatabase.Click
        Dim i, j As Integer

        CheckOut()

        ' Row 0 is not used; column 0 carries each descriptor's own description.
        ReDim Txt(DesZahl, DesZahl)
        For i = 1 To DesZahl
            For j = 0 To DesZahl
                Txt(i, j) = Replace(Texte(i, j), vbLf, "<br>")
            Next j
        Next i
        ' Zero matches no node, so the first paint highlights nothing.
        CurRow = 0
        CurCol = 0

        PaintDatabase()
    End Sub

    ''' <summary>
    ''' Draws the whole database matrix onto the form: full names down the left, short names across
    ''' the top, grid lines, one circle per descriptor pair with any nonzero CIM entry or a text,
    ''' and a legend. It also fills Node for hit testing. Because CreateGraphics drawings are not
    ''' kept, the Paint handler calls this again on every repaint while cmdIndex is 3.
    ''' </summary>
    Private Sub PaintDatabase()
        Dim g As Graphics
        Dim MyBrush As Brush
        Dim DesPen As New Pen(Color.Black)
        Dim FontBez As Font
        Dim ZusPen As New Pen(Color.Black)
        Dim ZI, ZJ, ZK, ZL As Integer
        Dim i, j, m, n As Integer
        Dim Kombi As Boolean

        ' Node is rebuilt on every paint so it always matches what is on screen.
        ReDim Node(DesZahl, DesZahl)
        g = Me.CreateGraphics
        g.Clear(Color.LightGray)

        ' Rows are 2f apart, so f shrinks as descriptors are added but never exceeds SGrad. With a
        ' client height of 740 and 10 descriptors, f = Int(27.38) = 27, which is cut to 12 when
        ' SGrad is 12.
        f = CInt(Int(0.37 * Me.ClientRectangle.Height / DesZahl)) 'Höhe der Kreise
        If f > SGrad Then f = SGrad
        FontBez = New Font("Arial", f, FontStyle.Regular) 'Schrift in Graphics
        WT = 0
        Dim GrpLeft As Integer = grpPresenter.Left + grpPresenter.Width + 10

        'Descriptors
        For ZI = 1 To DesZahl
            ' Row ZI's name is drawn at 60 + 2f(ZI - 1); its circles are centred f lower, at 60 +
            ' 2f·ZI - f.
            g.DrawString(DesName(ZI), FontBez, Brushes.Black, GrpLeft, 60 + 2 * f * (ZI - 1))
            s = CInt(g.MeasureString(DesName(ZI), FontBez).Width)
            If s > WT Then WT = s
        Next ZI
        ' Caps the name column at 40 percent of the space right of x = 200; longer names then run
        ' under the grid area.
        If WT > 0.4 * (Me.Width - 200) Then WT = CInt(0.4 * (Me.Width - 200)) 'Auto reduction
        MyBrush = Brushes.LightGray
        ' Clears everything right of the name column, covering any name text that ran past the
        ' cap.
        g.FillRectangle(MyBrush, 200 + WT + 5, 0, Me.Width - WT, Me.Height) 'Delete scrolling area
        ' s is one column's width: the space after the name column and a 280-pixel margin, divided
        ' among the descriptors.
        s = CInt(((Me.Width - WT - 280) / DesZahl)) 'Breite Zeile
        'Descriptor Names
        For ZI = 1 To DesZahl
            g.DrawString(DesNameK(ZI), FontBez, Brushes.Black, 210 + WT + s \ 2 + s * (ZI - 1), 10)
        Next ZI
        'Level Lines
        n = 230 + WT - s \ 2 + s * DesZahl + f
        For ZI = 1 To DesZahl
            g.DrawLine(ZusPen, 200 + WT + s \ 2, 60 + 2 * f * ZI - f, n, 60 + 2 * f * ZI - f)
        Next
        'Column Lines
        n = 60 + 2 * f * DesZahl - f
        For ZJ = 1 To DesZahl
            ' Column ZJ's line at 210 + WT + s\2 + s(ZJ - 1) + f is also the x of that column's
            ' circles, and Database_Click inverts it.
            g.DrawLine(ZusPen, 210 + WT + s \ 2 + s * (ZJ - 1) + f, 50, 210 + WT + s \ 2 + s * (ZJ - 1) + f, n)
        Next

        'GraphNodes
        For ZI = 1 To DesZahl
            For ZJ = 1 To DesZahl
                ' Kombi becomes True if any option of row ZI has a nonzero CIM entry toward any
                ' option of column ZJ.
                Kombi = False
                For ZK = 1 To ZusZahl(ZI)
                    For ZL = 1 To ZusZahl(ZJ)
                        If CIM(ZI, ZK, ZJ, ZL) <> 0 Then Kombi = True
                    Next ZL
                Next ZK
                ' Each node is a black disc 1.5f across with a coloured disc 0.8 as wide on top,
                ' leaving a black ring; with f = 12 that is 18 and 14 pixels.
                m = CInt(Int(1.5 * f))
                MyBrush = Brushes.Black
                If Kombi Or Texte(ZI, ZJ) <> "" Then g.FillEllipse(MyBrush, 210 + WT + s \ 2 + s * (ZJ - 1) + f - m \ 2, 60 + 2 * f * ZI - f - m \ 2, m, m)
                m = CInt(Int(0.8 * m))
                ' Fill colours: light blue for impacts only, white for text only, indian red for
                ' both; the selected node is yellow whatever its content.
                If Kombi And Texte(ZI, ZJ) = "" Then MyBrush = Brushes.LightBlue
                If Not Kombi And Texte(ZI, ZJ) <> "" Then MyBrush = Brushes.White
                If Kombi And Texte(ZI, ZJ) <> "" Then MyBrush = Brushes.IndianRed
                If ZI = CurRow And ZJ = CurCol Then MyBrush = Brushes.Yellow
                If Kombi Or Texte(ZI, ZJ) <> "" Then g.FillEllipse(MyBrush, 210 + WT + s \ 2 + s * (ZJ - 1) + f - m \ 2, 60 + 2 * f * ZI - f - m \ 2, m, m)
                If Kombi Or Texte(ZI, ZJ) <> "" Then Node(ZI, ZJ) = True Else Node(ZI, ZJ) = False
            Next ZJ
        Next ZI

        'Legend
        m = CInt(Int(1.5 * f))
        ' The legend starts below the last row; its three sample nodes are 2f apart and use the
        ' fill colours above.
        i = CInt(40 + 2 * f * DesZahl + 3 * Int(1.5 * f) - m \ 2)
        MyBrush = Brushes.Black
        g.FillEllipse(MyBrush, GrpLeft, i, m, m)
        g.FillEllipse(MyBrush, GrpLeft, i + 2 * f, m, m)
        g.FillEllipse(MyBrush, GrpLeft, i + 4 * f, m, m)
        m = CInt(Int(0.8 * m))
        MyBrush = Brushes.White
        g.FillEllipse(MyBrush, GrpLeft, i, m, m)
        MyBrush = Brushes.LightBlue
        g.FillEllipse(MyBrush, GrpLeft, i + 2 * f, m, m)
        MyBrush = Brushes.IndianRed
        g.FillEllipse(MyBrush, GrpLeft, i + 4 * f, m, m)
        ' Legend text uses a smaller font, 0.8 of f.
        j = CInt(Int(0.8 * f))
        FontBez.Dispose()
        FontBez = New Font("Arial", j, FontStyle.Regular)
        g.DrawString(X_PresData1, FontBez, Brushes.Black, GrpLeft + 10 + m, i)
        g.DrawString(X_PresData2, FontBez, Brushes.Black, GrpLeft + 10 + m, i + 2 * f)
        g.DrawString(X_PresData3, FontBez, Brushes.Black, GrpLeft + 10 + m, i + 4 * f)
        FontBez.Dispose() : DesPen.Dispose() : ZusPen.Dispose() : g.Dispose()

        ' Setting cmdIndex here makes the Paint handler keep redrawing the matrix.
        cmdIndex = 3
    End Sub

    ''' <summary>
    ''' Turns a click position into a row and column by inverting PaintDatabase's layout, so it
    ''' relies on the WT, f and s of the last paint. A click in the name column shows that
    ''' descriptor's text. A click on a drawn node shows a table of the pair's CIM values followed
    ''' by its text. The selection is then stored and the matrix repainted so the chosen node turns
    ''' yellow.
    ''' </summary>
    Private Sub Database_Click()
        Dim ZJ, ZK, ZL As Integer
        Dim z As Integer
        Dim sz As String
        Dim CellTxt As String
        Dim LangString As String
        Dim x, y As Integer
        Dim NewRow, NewCol As Integer

        ' This method takes no event arguments, so the screen mouse position is mapped to client
        ' coordinates.
        x = Me.PointToClient(MousePosition).X
        y = Me.PointToClient(MousePosition).Y
        webDisplay.Visible = False
        ' HTML font size runs from 1 to 7; SGrad 12 gives 2, while SGrad 40 gives 8, which is cut
        ' to 7.
        z = CInt(Int(0.2 * SGrad))
        If z < 1 Then z = 1 'Nicht kleiner als 1
        If z > 7 Then z = 7 'Nicht größer als 7
        sz = Str(z)
        If x > 200 And x < WT + 200 Then 'Description Texts Line
            ' Inverse of the row layout: with f = 12, a click at y = 120 gives Int(1 + 60 / 24) =
            ' Int(3.5) = 3.
            NewRow = CInt(Int(1 + (y - 60) / (2 * f)))
            If NewRow >= 1 And NewRow <= DesZahl Then
                ' The browser opens just below the last matrix row, at most 300 high and never
                ' past the client bottom.
                webDisplay.Top = 90 + 2 * f * DesZahl
                'wegen verringerter Bildschirmauflösung:
                webDisplay.Height = System.Math.Min(300, Me.ClientRectangle.Height - webDisplay.Top - 10)
                webDisplay.Width = Me.Width - webDisplay.Left - 50
                webDisplay.Visible = True
                webDisplay.DocumentText = "<font face='Arial' size='" + sz + "'>" + "<b>" + DesName(NewRow) + ":</b><br>" + Txt(NewRow, 0) + "</font>"
            End If
        End If
        ' Any click right of the name column and below the header is treated as a matrix click.
        If x > WT + 200 And y > 60 Then 'CIM
            NewRow = CInt(Int(1 + (y - 60) / (2 * f)))
            ' Each column line sits half a column into its span, so a click on the line of column
            ' ZJ gives a quotient of ZJ - 0.5, which Int(1 + ...) turns into ZJ.
            NewCol = CInt(Int(1 + (x - 210 - WT - f) / s))
            ' A click below the last row leaves CurRow and CurCol as they were and skips the
            ' repaint.
            If NewRow > DesZahl Then Exit Sub
            If NewRow >= 1 And NewCol >= 1 And NewRow <= DesZahl And NewCol <= DesZahl Then
                ' Empty cells show nothing, but the selection below still moves to them.
                If Node(NewRow, NewCol) Then
                    webDisplay.Visible = True
                    LangString = "<font face='Arial' size='" + sz + "'>" + "<b>" + DesName(NewRow) + " => " + DesName(NewCol) + ":</b><br>"
                    ' Builds a nested table with one narrow column per option of the target
                    ' descriptor plus a wide label column.
                    LangString = LangString + "<table cellpadding=10><tr><td><center><table><colgroup><col>"
                    For ZJ = 1 To ZusZahl(NewCol)
                        LangString = LangString + "<col width=25>"
                    Next ZJ
                    LangString = LangString + "<col width=300></colgroup>"

                    LangString = LangString + "<tr><td></td><td colspan=" + Str(ZusZahl(NewCol) + 1) + "><b>" + "<font size='" + sz + "'>" + DesName(NewCol) + ":</font></b></td></tr>"
                    ' Header rows form a staircase. Row ZK has ZK narrow cells, ZK - 1 of them
                    ' showing "|", then the ZK-th option name spans the rest, so each option name
                    ' sits over its matrix column. The last header row's first cell also names the
                    ' row descriptor.
                    For ZK = 1 To ZusZahl(NewCol)
                        LangString = LangString + "<tr>"
                        For ZL = 1 To ZK
                            If ZK = ZusZahl(NewCol) And ZL = 1 Then
                                LangString = LangString + "<td><b>" + "<font size='" + sz + "'>" + DesName(NewRow) + ":</font></b>"
                            Else
                                LangString = LangString + "<td align=center>" + "<font size='" + sz + "'>"
                            End If
                            If ZL > 1 Then LangString = LangString + "|"

                            LangString = LangString + "</font></td>"
                        Next ZL
                        LangString = LangString + "<td colspan=" + Str(ZusZahl(NewCol) + 2 - ZK) + "><font size='" + sz + "'>"
                        LangString = LangString + ZusName(NewCol, ZK) + "</font></td></tr>"
                    Next ZK

                    ' One body row per option of the source descriptor, with a bordered cell for
                    ' each target option holding CIM(NewRow, ZK, NewCol, ZL).
                    For ZK = 1 To ZusZahl(NewRow)
                        LangString = LangString + "<tr>" + "<td>" + "<font size='" + sz + "'>" + ZusName(NewRow, ZK) + "</font></td>"
                        For ZL = 1 To ZusZahl(NewCol)
                            LangString = LangString + "<td style='border:solid windowtext .5pt' align='center'>" + "<font size='" + sz + "'>"
                            If CIM(NewRow, ZK, NewCol, ZL) <> 0 Then
                                ' NumberFlag 0 or 2 shows the number itself; 1 shows it as
                                ' repeated signs, so -2 becomes "--" and 3 becomes "+++".
                                If NumberFlag = 0 Or NumberFlag = 2 Then CellTxt = Str(CIM(NewRow, ZK, NewCol, ZL)) Else CellTxt = ""
                                If NumberFlag = 1 And CIM(NewRow, ZK, NewCol, ZL) > 0 Then CellTxt = StrDup(Math.Abs(CIM(NewRow, ZK, NewCol, ZL)), "+")
                                If NumberFlag = 1 And CIM(NewRow, ZK, NewCol, ZL) < 0 Then CellTxt = StrDup(Math.Abs(CIM(NewRow, ZK, NewCol, ZL)), "-")
                                LangString = LangString + CellTxt
                            Else
                                ' A zero entry becomes a non-breaking space so the cell keeps its
                                ' border.
                                LangString = LangString + "&nbsp;"
                            End If
                            LangString = LangString + "</font></td>"
                        Next ZL

                        LangString = LangString + "<td></td></tr>"
                    Next ZK
                    LangString = LangString + "</table><br></center></td></tr></table>" + Txt(NewRow, NewCol)
                    webDisplay.DocumentText = LangString + "</font>"
                End If
            End If
        End If

        ' Updated even when nothing was shown, so a click on an empty cell still moves the yellow
        ' mark.
        CurRow = NewRow
        CurCol = NewCol
        PaintDatabase()
    End Sub

    ''' <summary>
    ''' Lists every stored scenario as a button. All buttons share one width and are centred in the
    ''' space right of the menu, 1.5 button heights apart.
    ''' </summary>
    Private Sub cmdInside_Click(sender As Object, e As EventArgs) Handles cmdInside.Click
        Dim i As Integer
        Dim MaxWid, SpaceX As Integer

        CheckOut()

        ' Button 1's height serves as the row pitch for all; Load disables this view when SznZahl
        ' is 0.
        Dim dy As Integer = cmdScen(1).Height
        Dim GrpLeft As Integer = grpPresenter.Left + grpPresenter.Width + 20
        SpaceX = Me.Width - GrpLeft - 20 - dy
        MaxWid = 0
        For i = 1 To SznZahl
            If cmdScen(i).Width > MaxWid Then MaxWid = cmdScen(i).Width
        Next i
        ' The widest title sets the common width, capped at the space available.
        If MaxWid > SpaceX Then MaxWid = SpaceX
        For i = 1 To SznZahl
            With cmdScen(i)
                .AutoSize = False
                .Width = MaxWid
                .Height = dy
                .Left = GrpLeft + ((SpaceX - MaxWid) \ 2)
                .Top = CInt(40 + 1.5 * dy * (i - 1))
                .Visible = True
            End With
        Next i
        ' AutoScroll lets the form scroll when the list runs past the bottom.
        AutoScroll = True

        cmdIndex = 5
    End Sub

    ''' <summary>
    ''' Loads the clicked scenario's options into Scn and opens the scenario grid.
    ''' </summary>
    Private Sub cmdScen_Click(sender As Object, e As EventArgs)
        Dim ActiveBtn As Button = CType(sender, Button)
        Dim i As Integer
        Dim ScnListNr As Integer = -1

        ReDim Scn(DesZahl)
        ' Scans the whole array, including unused spare slots, for the button that raised the
        ' event.
        For i = LBound(cmdScen) To UBound(cmdScen)
            If cmdScen(i) Is ActiveBtn Then
                ScnListNr = i
                Exit For
            End If
        Next i

        For i = 1 To DesZahl
            ' SznList entries are built with Str, which puts a space before each number, so
            ' descriptor i's option is the character at position 2i: in " 2 1 3", Mid(s, 4, 1)
            ' gives "1" for descriptor 2. This holds only while every option number has one digit.
            Scn(i) = CInt(Val(Mid(SznList(ScnListNr), (2 * i), 1))) '„22“ Descriptor 2 = Option 2
        Next i

        For i = 1 To SznZahl
            cmdScen(i).Visible = False
        Next i
        ' cmdIndex must be 6 before CheckScenario, whose CheckOut call then clears any earlier
        ' grid drawing.
        cmdIndex = 6
        Titel = cmdScen(ScnListNr).Text
        CheckScenario()
    End Sub

    ''' <summary>
    ''' Opens the grid with every descriptor on option 1 under the title "My Scenario", which
    ''' lblDes_Click keeps as its fallback title.
    ''' </summary>
    Private Sub cmdMyScenario_Click(sender As Object, e As EventArgs) Handles cmdMyScenario.Click
        Dim i As Integer

        ReDim Scn(DesZahl)
        ' Here CheckOut runs before cmdIndex changes, so the previous view closes; CheckScenario's
        ' own call then sees cmdIndex 6.
        CheckOut()
        For i = 1 To DesZahl
            Scn(i) = 1
        Next i
        cmdIndex = 6
        Titel = "My Scenario"
        CheckScenario()
    End Sub

    ''' <summary>
    ''' Per descriptor: the top-left corner (PX, PY) and centre point (PXC, PYC) of its grid labels,
    ''' filled by CheckScenario and used for hit tests and arrows.
    ''' </summary>
    Dim PX(), PY(), PXC(), PYC() As Integer
    ''' <summary>
    ''' Grid cell width and height; a descriptor's name and option labels each take 0.55 of the
    ''' width and 0.275 of the height.
    ''' </summary>
    Dim dx, dy As Integer
    ''' <summary>
    ''' Lays out the scenario grid. Descriptors fill a near-square grid row by row; each cell holds
    ''' the name label, the chosen option below it and a "?" control label to the right. Cells
    ''' shrink when the longest text would not fit, the bottom buttons are shown and centred, and
    ''' focus is cleared. The + and - labels call this again after changing ScaleFac.
    ''' </summary>
    Public Sub CheckScenario()
        Dim ZJ, ZK As Integer
        Dim i, j, sx, sy, InputWid As Integer
        Dim G1 As Integer
        Dim GrpLeft As Integer

        ReDim PX(DesZahl)
        ReDim PY(DesZahl)
        ReDim PXC(DesZahl)
        ReDim PYC(DesZahl)
        ReDim DesCoordX(DesZahl)
        ReDim DesCoordY(DesZahl)
        ' Clears any earlier grid and arrows while cmdIndex is 6.
        CheckOut()
        GrpLeft = grpPresenter.Left + grpPresenter.Width + 20

        ' sx is the column count, the square root rounded up; sy is the row count, DesZahl / sx
        ' rounded up. For 10 descriptors sx goes from 3 to 4 and sy from 2 to 3.
        sx = CInt(Int(Math.Sqrt(DesZahl))) 'Spaltenzahl
        If sx * sx < DesZahl Then sx = sx + 1
        sy = CInt(Int(DesZahl / sx)) 'Zeile
        If sy * sx < DesZahl Then sy = sy + 1
        dx = CInt(Int((Me.Width - 230) / sx))
        ' The last row needs only the 0.55 of a cell its labels occupy, hence sy - 0.45 rows in
        ' the available height.
        dy = CInt(Int((Me.ClientRectangle.Height - 100 - lblTitel.Height - lblCheck.Height) / (sy - 0.45)))

        'Schriftgröße automatisch anpassen
        Dim g As Graphics = Me.CreateGraphics
        Dim TestP As Font
        Dim aaa As Integer
        Dim Factor As Single

        TestP = New Font("Arial", SGrad)

        InputWid = 0
        For ZJ = 1 To DesZahl
            ' InputWid ends as the width of the widest descriptor or option name at the base font.
            aaa = CInt(g.MeasureString(DesName(ZJ), TestP).Width)
            If aaa > InputWid Then InputWid = aaa
            For ZK = 1 To ZusZahl(ZJ)
                aaa = CInt(g.MeasureString(ZusName(ZJ, ZK), TestP).Width)
                If aaa > InputWid Then InputWid = aaa
            Next ZK
        Next ZJ
        TestP.Dispose() : g.Dispose()
        ' Factor compares the room the text needs (ScaleFac·SGrad·InputWid) with the cell area.
        ' Below 1, both cell sides shrink by it; otherwise the cells stay and ScaleFac drops by 5.
        ' With ScaleFac 50, SGrad 12, InputWid 150, dx 300 and dy 200, Factor = sqrt(90000 /
        ' 60000) ≈ 1.22, so ScaleFac becomes 45.
        Factor = CSng(Math.Sqrt((ScaleFac * SGrad * InputWid) / (dx * dy)))
        If Factor < 1 Then
            dx = CInt(Int(Factor * dx))
            dy = CInt(Int(Factor * dy))
        Else
            ScaleFac = ScaleFac - 5
        End If

        'Title Label
        With lblTitel
            .Visible = True
            .AutoSize = True
            .Text = Titel
            ' The title is centred over the grid width (sx - 0.45)·dx but never placed left of the
            ' menu.
            .Left = (GrpLeft + ((sx - 0.45) * dx - lblTitel.Width) \ 2)
            If .Left < GrpLeft Then .Left = GrpLeft
            G1 = .Width
            i = .Height
            .Height = i
            'breiter als Formular?
            If G1 > (Me.Width - 260) Then .Width = Me.Width - 260 Else .Width = G1
        End With

        'ConsCheck
        CheckFlag = False
        ' Each new layout starts with the consistency colouring off and the check label on its
        ' first text.
        lblCheck.Visible = True
        lblCheck.Text = X_PresConsCheck1
        'Save, Drivers, IO
        lblSave.Visible = True
        lblDrivers.Visible = True
        lblScalePlus.Visible = True
        lblScaleMinus.Visible = True
        lblOutIn.Visible = True
        ' The button row starts just left of the grid centre, each next label 10 pixels right of
        ' the previous one.
        lblCheck.Left = CInt(GrpLeft + ((sx - 0.45) * dx) \ 2 - lblCheck.Width - 10)
        If lblCheck.Left < GrpLeft Then lblCheck.Left = GrpLeft
        lblSave.Left = lblCheck.Left + lblCheck.Width + 10
        lblOutIn.Left = lblSave.Left + lblSave.Width + 10
        lblDrivers.Left = lblOutIn.Left + lblOutIn.Width + 10
        lblStory.Left = lblDrivers.Left + lblDrivers.Width + 10

        ZJ = 0
        ZK = 0
        sy = 50 + lblTitel.Height

        'Labels für alle Descriptoren anlegen
        For i = 1 To DesZahl
            With lblDes(i)
                Dim GreenFlag As Boolean = True
                ' Backgrounds are coloured only when every option of the descriptor has the same
                ' colour and it is not FFFFFF; any other case is black with white text.
                If ZusColor(i, 1).ToUpper = "FFFFFF" Then GreenFlag = False
                For j = 2 To ZusZahl(i)
                    If ZusColor(i, j) <> ZusColor(i, 1) Then GreenFlag = False
                Next
                If GreenFlag Then
                    Dim myR, myG, myB As Integer
                    ' ZusColor is read as RRGGBB hex; the text turns white when R + G + B is below
                    ' 382, about half of 3·255.
                    myR = Convert.ToInt16(Mid(ZusColor(i, Scn(i)), 1, 2), 16)
                    myG = Convert.ToInt16(Mid(ZusColor(i, Scn(i)), 3, 2), 16)
                    myB = Convert.ToInt16(Mid(ZusColor(i, Scn(i)), 5, 2), 16)
                    .BackColor = Color.FromArgb(myR, myG, myB)
                    If myR + myG + myB < 382 Then .ForeColor = Color.White Else .ForeColor = Color.Black
                Else
                    .BackColor = Color.Black
                    .ForeColor = Color.White
                End If

                .TextAlign = ContentAlignment.MiddleCenter
                .Visible = True
                PX(i) = GrpLeft + ZJ * dx 'Descriptor X position
                PY(i) = sy + ZK * dy 'Descriptor Y position
                DesCoordX(i) = ZJ
                DesCoordY(i) = ZK
                ' The label is 0.55 of a cell wide, so its centre lies 0.275 of a cell from its
                ' left edge; PYC falls on the boundary between the name and option labels.
                PXC(i) = CInt(GrpLeft + (ZJ + 0.275) * dx) 'Central point of the label X
                PYC(i) = CInt(sy + (ZK + 0.275) * dy) 'Central point of the label Y
                .Left = CInt(PX(i))
                .Top = CInt(PY(i))
                .Width = CInt(0.55 * dx)
                .Height = CInt(0.275 * dy)
                .Text = DesName(i)

                ' Fills row by row: after sx descriptors the column wraps to 0 and the row
                ' advances.
                ZJ = ZJ + 1
                If ZJ = sx Then
                    ZJ = 0
                    ZK = ZK + 1
                End If
            End With

        Next i

        'Variable lables
        For i = 1 To DesZahl
            With lblVar(i)
                .Visible = True
                .TextAlign = ContentAlignment.MiddleCenter
                .Left = CInt(PX(i))
                ' The option label sits right under the name label, with the same size.
                .Top = CInt(PY(i) + 0.275 * dy)
                .Width = CInt(0.55 * dx)
                .Height = CInt(0.275 * dy)
                .Text = ZusName(i, Scn(i))
            End With
        Next i

        'Control labels
        For i = 1 To DesZahl
            With lblControl(i)
                .Visible = True
                .Left = CInt(PX(i) + lblDes(i).Width)
                .Top = CInt(PY(i))
                ' "?" marks a descriptor that can be focused; lblControl_Click turns it into "X"
                ' on focus.
                .Text = "?"
            End With
        Next i

        ' The grid starts without focus, so the Paint handler draws no arrows.
        FocusStatus = False
        FocusDes = 0

    End Sub

    ''' <summary>
    ''' Index of the focused descriptor in the grid, or of the expanded one in the descriptor list;
    ''' 0 means none.
    ''' </summary>
    Dim FocusDes As Integer
    ''' <summary>
    ''' 1 draws arrows into the focused descriptor, 2 draws arrows out of it; lblOutIn_Click toggles
    ''' it.
    ''' </summary>
    Dim FocusMode As Integer
    ''' <summary>
    ''' Column and row of each descriptor in the grid; PaintOutgoingArrows uses them to spot a
    ''' target directly below the focus.
    ''' </summary>
    Dim DesCoordX(), DesCoordY() As Integer

    ''' <summary>
    ''' In the grid view, clicking a descriptor's name or option label advances its option, wrapping
    ''' to 1 after ZusZahl, and re-runs ConsCheck. Without focus any descriptor can be changed; with
    ''' focus only the focused one can, and the others are shown or hidden by whether they still
    ''' have an impact, after which the arrows are redrawn. Either way, the title switches to the
    ''' stored scenario whose option string equals the edited one.
    ''' </summary>
    Private Sub lblDes_Click(sender As Object, e As EventArgs) Handles Me.Click
        'Von der 2.Seite / Switching Through Descriptor Options
        Dim CurDesFlag As Integer
        Dim i, j As Integer
        Dim x, y As Integer
        Dim h1 As Integer
        Dim sz, as1 As String

        ' The hit test compares the mouse position with the stored grid geometry, so it works
        ' whether the label or the form raised the click.
        If cmdIndex <> 6 Then Exit Sub
        x = Me.PointToClient(MousePosition).X
        y = Me.PointToClient(MousePosition).Y

        CurDesFlag = 0
        For i = 1 To DesZahl
            ' The box 0.55·dy tall covers both the name label and the option label under it.
            If x > PX(i) And x < PX(i) + 0.55 * dx And y > PY(i) And y < PY(i) + 0.55 * dy Then CurDesFlag = i
        Next i

        'Einzelbedingung
        If CurDesFlag > 0 And FocusStatus = False Then
            Scn(CurDesFlag) = Scn(CurDesFlag) + 1
            If Scn(CurDesFlag) > ZusZahl(CurDesFlag) Then Scn(CurDesFlag) = 1
            lblVar(CurDesFlag).Text = ZusName(CurDesFlag, Scn(CurDesFlag))
            ConsCheck()
            'Search in Scenarios for This or Them
            h1 = lblTitel.Left + lblTitel.Width \ 2
            ' Without a match the title becomes ten spaces, unless it currently reads "My
            ' Scenario".
            sz = "          " '10 Leerzeichen
            If lblTitel.Text = "My Scenario" Then sz = lblTitel.Text
            For i = 1 To SznZahl
                as1 = ""
                For j = 1 To DesZahl
                    ' Built with Str exactly as lblSave_Click builds SznList, so equal strings
                    ' mean equal options.
                    as1 = as1 + Str(Scn(j))
                Next j
                ' When several stored scenarios match, the title of the last one is used.
                If as1 = SznList(i) Then sz = ScenTit(i)
            Next i
            lblTitel.Text = sz
            lblTitel.Left = h1 - lblTitel.Width \ 2
        End If

        'Bedingung für Focus Status
        If CurDesFlag = FocusDes And FocusStatus Then
            Scn(CurDesFlag) = Scn(CurDesFlag) + 1
            If Scn(CurDesFlag) > ZusZahl(CurDesFlag) Then Scn(CurDesFlag) = 1
            lblVar(CurDesFlag).Text = ZusName(CurDesFlag, Scn(CurDesFlag))
            ConsCheck()
            'Descriptors blinking
            For i = 1 To DesZahl
                ' Mode 1 keeps the descriptors whose current option acts on the focused one, mode
                ' 2 those the focused one acts on; the focused descriptor always stays visible.
                If ((FocusMode = 1 And CIM(i, Scn(i), CurDesFlag, Scn(CurDesFlag)) = 0) Or (FocusMode = 2 And CIM(CurDesFlag, Scn(CurDesFlag), i, Scn(i)) = 0)) And i <> CurDesFlag Then
                    lblDes(i).Visible = False
                    lblVar(i).Visible = False
                    lblControl(i).Visible = False
                Else
                    lblDes(i).Visible = True
                    lblVar(i).Visible = True
                    lblControl(i).Visible = True
                    lblVar(i).BackColor = Color.Beige
                End If
            Next i

            ' The focused option label is marked dark khaki after the loop reset the others to
            ' beige.
            lblVar(FocusDes).BackColor = Color.DarkKhaki

            If FocusStatus And FocusMode = 1 Then PaintArrows()
            If FocusStatus And FocusMode = 2 Then PaintOutgoingArrows()
            h1 = lblTitel.Left + lblTitel.Width \ 2
            sz = "          " '10 Leerzeichen
            If lblTitel.Text = "My Scenario" Then sz = lblTitel.Text
            For i = 1 To SznZahl
                as1 = ""
                For j = 1 To DesZahl
                    as1 = as1 + Str(Scn(j))
                Next j
                If as1 = SznList(i) Then sz = ScenTit(i)
            Next i
            lblTitel.Text = sz
            lblTitel.Left = h1 - lblTitel.Width \ 2
        End If
    End Sub

    ''' <summary>
    ''' While the mouse is held on an option label, txtLong is laid over it with the same text so
    ''' long option names can be read in full. Only labels 1..ZusZahl(FocusDes) are tested.
    ''' </summary>
    Private Sub lblVar_MouseDown(sender As Object, e As EventArgs) Handles Me.MouseDown
        Dim i As Integer
        Dim myVar As Integer
        Dim x, y As Integer

        x = Me.PointToClient(MousePosition).X
        y = Me.PointToClient(MousePosition).Y
        myVar = 0
        For i = 1 To ZusZahl(FocusDes)
            With lblVar(i)
                If x > .Left And x < .Left + .Width And y > .Top And y < .Top + .Height Then myVar = i
            End With
        Next i
        If myVar = 0 Then Exit Sub
        txtLong.Visible = True
        txtLong.Width = lblVar(myVar).Width
        txtLong.Top = lblVar(myVar).Top
        txtLong.Left = lblVar(myVar).Left
        txtLong.Text = lblVar(myVar).Text

    End Sub

    ''' <summary>
    ''' Releasing the mouse always hides the overlay.
    ''' </summary>
    Private Sub lblVar_MouseUp(sender As Object, e As EventArgs) Handles Me.MouseUp
        txtLong.Visible = False
    End Sub

    ''' <summary>
    ''' True while a descriptor is focused in the grid; the Paint handler draws arrows only then.
    ''' </summary>
    Dim FocusStatus As Boolean

    ''' <summary>
    ''' Handles the small control labels in the descriptor list (cmdIndex 2) and in the grid
    ''' (cmdIndex 6), finding the one under the mouse by position. In the list, "+" expands a
    ''' descriptor's options beneath it and any other text collapses it. In the grid, a click
    ''' without focus focuses that descriptor and hides those unconnected to it. A click on the
    ''' focused descriptor ends focus. "?" on another descriptor opens frmPresCom with the text for
    ''' that pair.
    ''' </summary>
    Private Sub lblControl_Click(sender As Object, e As EventArgs) Handles Me.Click
        Dim i As Integer
        Dim CurCon As Integer
        Dim x, y As Integer

        If cmdIndex <> 6 And cmdIndex <> 2 Then Exit Sub
        x = Me.PointToClient(MousePosition).X
        y = Me.PointToClient(MousePosition).Y

        CurCon = 0
        For i = 1 To DesZahl
            With lblControl(i)
                If x > .Left And x < .Left + .Width And y > .Top And y < .Top + .Height Then CurCon = i
            End With
        Next i
        If CurCon = 0 Then Exit Sub

        If cmdIndex = 2 Then
            'Descriptor List Text
            If lblControl(CurCon).Text = "+" And lblBalance.Visible Then Exit Sub
            If lblControl(CurCon).Text = "+" Then
                For i = 1 To DesZahl
                    ' The other signs take the label's DarkCyan background colour, so they vanish
                    ' until collapse resets them to white.
                    If i <> CurCon Then lblControl(i).ForeColor = Color.DarkCyan
                Next i
                lblControl(CurCon).Text = " - "
                For i = 1 To ZusZahl(CurCon)
                    With lblVar(i)
                        .TextAlign = ContentAlignment.MiddleLeft
                        .AutoEllipsis = True
                        .Text = ZusName(CurCon, i)
                        .Height = CInt(0.9 * lblDes(CurCon).Height)
                        .Width = CInt(0.9 * lblDes(CurCon).Width)
                        .Left = CInt(lblDes(CurCon).Left + 0.1 * lblDes(CurCon).Width)
                        ' Options stack under the descriptor, using lblVar(1)'s height, set in
                        ' this loop's first pass, as the pitch.
                        .Top = lblDes(CurCon).Top + lblDes(CurCon).Height + (i - 1) * lblVar(1).Height
                        .Visible = True
                    End With
                Next i
                If CurCon < DesZahl Then
                    For i = CurCon + 1 To DesZahl
                        ' Later descriptors shift down by the height of the option list to make
                        ' room.
                        lblDes(i).Top = lblDes(i).Top + ZusZahl(CurCon) * lblVar(1).Height
                        lblControl(i).Top = lblDes(i).Top
                    Next i
                End If
                ' lblBalance becomes a "?" toggle beside the expanded descriptor; lblBalance_Click
                ' uses it to show that descriptor's text.
                With lblBalance
                    .Text = "?"
                    .Top = lblDes(CurCon).Top
                    .Left = lblDes(CurCon).Left + lblDes(CurCon).Width
                    .Visible = True
                End With
                FocusDes = CurCon
            Else
                lblControl(CurCon).Text = "+"
                For i = 1 To DesZahl
                    'Farbe zurücksetzen
                    lblControl(i).ForeColor = Color.White
                Next i
                For i = 1 To ZusZahl(CurCon)
                    lblVar(i).Visible = False
                Next i
                lblBalance.Visible = False
                txtExplan.Visible = False
                ' Collapse re-stacks every descriptor from the first one's top at 1.2 label
                ' heights, the pitch cmdDescriptors_Click uses.
                y = lblDes(1).Top
                For i = 2 To DesZahl
                    y = CInt(y + 1.2 * lblDes(i - 1).Height)
                    lblDes(i).Top = y
                    lblControl(i).Top = lblDes(i).Top
                Next
            End If
        Else
            If FocusStatus Then
                If CurCon = FocusDes Then
                    ' Ending focus shows every descriptor again and resets all control labels to
                    ' "?".
                    For i = 1 To DesZahl
                        lblDes(i).Visible = True
                        lblVar(i).Visible = True
                        lblControl(i).Visible = True
                        lblControl(i).Text = "?"
                    Next i
                    frmPresCom.Visible = False
                    lblBalance.Visible = False
                    ConsCheck()
                    lblControl(CurCon).Text = "?"
                    lblCheck.Visible = True
                    lblSave.Visible = True
                    lblDrivers.Visible = True
                    lblOutIn.Visible = True
                    lblScalePlus.Visible = True
                    lblScaleMinus.Visible = True
                    FocusStatus = False
                    ' With FocusStatus now False, the repaint only clears the arrows.
                    If FocusMode = 1 Then PaintArrows()
                    If FocusMode = 2 Then PaintOutgoingArrows()
                Else
                    'Wenn andere control drucken und control ? ist:
                    If lblControl(CurCon).Text = "?" Then
                        'Wenn Variable anzeige schonn offen ist:
                        If frmPresCom.Visible Then
                            ' Closing first makes the window open fresh for the new pair.
                            frmPresCom.Close()
                        End If
                        frmPresCom.Show()
                        frmPresCom.Text = DesNameK(CurCon) + " -> " + DesNameK(FocusDes)
                        ' Texte(CurCon, FocusDes) is the text with CurCon as source, matching the
                        ' title "CurCon -> FocusDes" in both focus modes.
                        frmPresCom.txtComment.Text = Texte(CurCon, FocusDes)
                        For i = 1 To DesZahl
                            If i <> CurCon And i <> FocusDes Then lblControl(i).Text = "?"
                        Next i
                        If FocusMode = 1 Then PaintArrows()
                        If FocusMode = 2 Then PaintOutgoingArrows()
                    Else
                        frmPresCom.Visible = False
                        If FocusMode = 1 Then PaintArrows()
                        If FocusMode = 2 Then PaintOutgoingArrows()
                    End If
                End If
            Else
                If FocusMode = 1 Then
                    For i = 1 To DesZahl
                        ' Incoming mode hides descriptors whose current option has no CIM entry
                        ' toward the clicked descriptor's option.
                        If CIM(i, Scn(i), CurCon, Scn(CurCon)) = 0 And i <> CurCon Then
                            lblDes(i).Visible = False
                            lblVar(i).Visible = False
                            lblControl(i).Visible = False
                        Else
                            lblVar(i).BackColor = Color.Beige
                        End If
                    Next i
                End If
                If FocusMode = 2 Then
                    For i = 1 To DesZahl
                        ' Outgoing mode hides descriptors that the clicked descriptor's option
                        ' does not act on.
                        If CIM(CurCon, Scn(CurCon), i, Scn(i)) = 0 And i <> CurCon Then
                            lblDes(i).Visible = False
                            lblVar(i).Visible = False
                            lblControl(i).Visible = False
                        Else
                            lblVar(i).BackColor = Color.Beige
                        End If
                    Next i
                End If
                lblVar(CurCon).BackColor = Color.DarkKhaki

                lblControl(CurCon).Text = "X"
                lblBalance.Visible = True
                ' lblBalance goes under the focused option label; it is centred on PXC only after
                ' PaintArrows has set its text and so its width.
                lblBalance.Top = CInt(PYC(CurCon) + lblVar(CurCon).Height)
                lblCheck.Visible = False
                lblSave.Visible = False
                lblOutIn.Visible = False
                lblDrivers.Visible = False
                lblStory.Visible = False
                lblScalePlus.Visible = False
                lblScaleMinus.Visible = False
                FocusDes = CurCon
                FocusStatus = True
                If FocusMode = 1 Then PaintArrows()
                If FocusMode = 2 Then PaintOutgoingArrows()
                lblBalance.Left = CInt(PXC(CurCon) - lblBalance.Width \ 2)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws incoming arrows. For each descriptor j whose current option has a nonzero CIM entry
    ''' toward the focused option, it draws a green (positive) or red (negative) arrow from j's
    ''' centre toward the focus, with the value at the tip. It then sets lblBalance to the sum of
    ''' those entries. The form is cleared first, so with focus off this only erases.
    ''' </summary>
    Private Sub PaintArrows()
        Dim i, j, vx, vy, sx, sy, G1, G2 As Integer
        Dim Length, a, b, G, Factor As Single
        Dim sz As String
        Dim gr As Graphics
        Dim DesMMPen As New Pen(Color.Black)
        Dim ZusMMPen As New Pen(Color.Black)
        Dim ZusFont As Font
        Dim RefPen As New Pen(Color.Black)
        Dim MyBrush As Brush
        Dim ScaPoi(4) As PointF

        gr = Me.CreateGraphics
        gr.Clear(Color.LightGray)
        ZusFont = New Font("Arial", SGrad, FontStyle.Bold)

        If FocusStatus Then
            For j = 1 To DesZahl
                'Beschriften und malen nach Focus
                i = CIM(j, Scn(j), FocusDes, Scn(FocusDes))
                If i <> 0 And j <> FocusDes Then
                    ' Thickness scales with |value| / CIMax up to 9: with CIMax 3, a value of 1
                    ' gives Int(3.5) = 3 and a value of 3 gives 9.
                    ZusMMPen.Width = Int(9 * Math.Abs(i) / CIMax + 0.5) 'Dicke des Arrow
                    ' Head size Factor grows with the square root of the thickness; width 9 gives
                    ' 0.15.
                    Factor = CSng(0.05 * Math.Sqrt(ZusMMPen.Width))
                    Dim tx As Single
                    Dim ty As Single
                    If i > 0 Then
                        ZusMMPen.Color = Color.Green
                        MyBrush = Brushes.Green
                    Else
                        ZusMMPen.Color = Color.Red
                        MyBrush = Brushes.Red
                    End If
                    ' The 0.0001 keeps the division finite when j and the focus share a column or
                    ' row. G is half the smaller ratio of cell size to centre distance, so the tip
                    ' lands half a cell step from j toward the focus. A neighbour one column away
                    ' gives G = 0.5; one two columns away gives G = 0.25 and again vx = 0.5·dx.
                    tx = Math.Abs(dx / (CInt(PXC(j) - PXC(FocusDes)) + 0.0001))
                    ty = Math.Abs(dy / (CInt(PYC(j) - PYC(FocusDes)) + 0.0001))
                    G = Math.Min(tx, ty) / 2
                    vx = CInt(G * (PX(FocusDes) - PX(j)))
                    vy = CInt(G * (PY(FocusDes) - PY(j)))
                    ' The shaft ends at (1 - Factor) of the way to the tip, leaving room for the
                    ' filled head.
                    sx = CInt(PXC(j) + (1 - Factor) * vx)
                    sy = CInt(PYC(j) + (1 - Factor) * vy)
                    gr.DrawLine(ZusMMPen, PXC(j), PYC(j), sx, sy) 'Arrow-Line drawing
                    G1 = CInt(PXC(j) + vx) : G2 = CInt(PYC(j) + vy)
                    ScaPoi(1) = New PointF(G1, G2)
                    ' 0.9659 and 0.2588 are the cosine and sine of 15 degrees. The two barbs are
                    ' the reversed arrow direction turned 15 degrees either way and scaled to
                    ' Factor·dx.
                    a = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (-0.9659 * vx + 0.2588 * vy))
                    b = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (-0.2588 * vx - 0.9659 * vy))
                    ScaPoi(2) = New PointF(G1 + CInt(a), G2 + CInt(b))
                    a = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (-0.9659 * vx - 0.2588 * vy))
                    b = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (0.2588 * vx - 0.9659 * vy))
                    ScaPoi(3) = New PointF(G1 + CInt(a), G2 + CInt(b))
                    ScaPoi(4) = New PointF(G1, G2) 'roundtrip
                    gr.FillPolygon(MyBrush, ScaPoi)

                    Length = CSng(Math.Sqrt(vx * vx + vy * vy))
                    ' The value text goes 1.5·SGrad beyond the tip along the arrow, shifted left
                    ' by SGrad and up by half of it to sit roughly centred.
                    G1 = CInt(PXC(j) + vx + 1.5 * SGrad * vx / Length - SGrad)
                    G2 = CInt(PYC(j) + vy + 1.5 * SGrad * vy / Length - SGrad \ 2)
                    i = CIM(j, Scn(j), FocusDes, Scn(FocusDes))
                    sz = Str(i)
                    If i > 0 Then
                        sz = "+" + sz
                        gr.DrawString(sz, ZusFont, Brushes.Green, G1, G2)
                    Else
                        gr.DrawString(sz, ZusFont, Brushes.Red, G1, G2)
                    End If
                End If
            Next j
        End If

        'Summing balance
        i = 0
        ' The balance totals the CIM entries from every descriptor's current option to the focused
        ' option, the focused descriptor's own entry included; a positive total gets a "+" in
        ' front.
        For j = 1 To DesZahl
            i = i + CIM(j, Scn(j), FocusDes, Scn(FocusDes))
        Next j
        sz = Str(i)
        If i > 0 Then sz = "+" + sz
        lblBalance.Text = sz
        ZusFont.Dispose() : DesMMPen.Dispose() : ZusMMPen.Dispose() : RefPen.Dispose() : gr.Dispose()
    End Sub

    ''' <summary>
    ''' Draws outgoing arrows from the focused descriptor to each descriptor its current option acts
    ''' on, green or red by sign, with the value beside the head. It reuses the incoming geometry,
    ''' with v still pointing from j toward the focus, but puts the head at the edge of j's label
    ''' pointing at j. lblBalance is hidden, since no sum is shown for this direction.
    ''' </summary>
    Private Sub PaintOutgoingArrows()
        Dim i, j, vx, vy, G1, G2, h, cx, cy As Integer
        Dim Length, a, b, G, Factor As Single
        Dim sz As String
        Dim gr As Graphics
        Dim DesMMPen As Pen = New Pen(Color.Black)
        Dim ZusMMPen As Pen = New Pen(Color.Black)
        Dim ZusFont As Font
        Dim RefPen As New Pen(Color.Black)
        Dim MyBrush As Brush
        Dim ScaPoi(4) As PointF

        gr = Me.CreateGraphics
        gr.Clear(Color.LightGray)
        ZusFont = New Font("Arial", SGrad, FontStyle.Bold)
        If FocusStatus Then
            For j = 1 To DesZahl
                i = CIM(FocusDes, Scn(FocusDes), j, Scn(j))
                If i <> 0 And j <> FocusDes Then
                    ZusMMPen.Width = Int(9 * Math.Abs(i) / CIMax + 0.5)
                    Factor = CSng(0.05 * Math.Sqrt(ZusMMPen.Width))
                    If i > 0 Then
                        ZusMMPen.Color = Color.Green
                        MyBrush = Brushes.Green
                    Else
                        ZusMMPen.Color = Color.Red
                        MyBrush = Brushes.Red
                    End If
                    Dim tx As Single
                    Dim ty As Single
                    tx = Math.Abs(dx / (CInt(PXC(j) - PXC(FocusDes)) + 0.0001))
                    ty = Math.Abs(dy / (CInt(PYC(j) - PYC(FocusDes)) + 0.0001))
                    G = Math.Min(tx, ty) / 2
                    vx = CInt(G * (PX(FocusDes) - PX(j)))
                    vy = CInt(G * (PY(FocusDes) - PY(j)))
                    Dim tt As Single
                    ' tt is the fraction of v that reaches the edge of j's label box (half-width
                    ' 0.275·dx, half-height 0.275·dy). For a horizontal neighbour v = 0.5·dx, so
                    ' tt = 0.275·2 = 0.55 and cx = PXC + 0.275·dx, the label's right edge.
                    tt = CSng(0.275 * Math.Min(dy / (Math.Abs(vy) + 0.0001), dx / (Math.Abs(vx) + 0.0001)))
                    G1 = PXC(j) + vx
                    G2 = PYC(j) + vy
                    cx = CInt(PXC(j) + tt * vx)
                    cy = CInt(PYC(j) + tt * vy)
                    h = 0
                    ' A head landing in the top band of j's labels, where the control label sits,
                    ' is pushed down by one control height; h moves the shaft and the text along
                    ' with it.
                    If cy > PY(j) And cy < PY(j) + 1.5 * lblControl(1).Height Then
                        h = lblControl(1).Height
                        cy = cy + h
                    End If
                    ' The shaft runs from just past the head back to the midpoint PXC(j) + v.
                    gr.DrawLine(ZusMMPen, PXC(j) + (1 + Factor) * tt * vx, PYC(j) + (1 + Factor) * tt * vy + h, G1, G2 + h)
                    ScaPoi(1) = New PointF(cx, cy)
                    a = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (-0.9659 * vx + 0.2588 * vy))
                    b = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (-0.2588 * vx - 0.9659 * vy))
                    ' Subtracting the barbs instead of adding them flips the head so it points at
                    ' j.
                    ScaPoi(2) = New PointF(cx - a, cy - b)
                    a = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (-0.9659 * vx - 0.2588 * vy))
                    b = CInt(Factor * dx / Math.Sqrt(vx * vx + vy * vy) * (0.2588 * vx - 0.9659 * vy))
                    ScaPoi(3) = New PointF(cx - a, cy - b)
                    ScaPoi(4) = New PointF(cx, cy) 'roundtrip
                    gr.FillPolygon(MyBrush, ScaPoi)

                    Length = CSng(Math.Sqrt(vx * vx + vy * vy))
                    ' The value text normally sits past the midpoint; for a target directly below
                    ' the focus in the same column, the following statement moves it beside the
                    ' head instead.
                    G1 = CInt(PXC(j) + (1 + 0.5 * Factor) * vx + 1.5 * SGrad * vx / Length - SGrad)
                    G2 = CInt(PYC(j) + (1 + 0.5 * Factor) * vy + 1.5 * SGrad * vy / Length - SGrad \ 2)
                    'MMZus Text:
                    If DesCoordX(FocusDes) = DesCoordX(j) And DesCoordY(j) > DesCoordY(FocusDes) Then G1 = CInt(PXC(j) + tt * vx + 0.1 * lblDes(j).Width) : G2 = CInt(PYC(j) + tt * vy - 0.8 * lblDes(j).Height)

                    i = CIM(FocusDes, Scn(FocusDes), j, Scn(j))
                    sz = Str(i)
                    If i > 0 Then
                        sz = "+" + sz
                        gr.DrawString(sz, ZusFont, Brushes.Green, G1, G2 + h)
                    Else
                        gr.DrawString(sz, ZusFont, Brushes.Red, G1, G2 + h)
                    End If
                End If
            Next j
        End If

        lblBalance.Visible = False
        ZusFont.Dispose() : DesMMPen.Dispose() : ZusMMPen.Dispose() : RefPen.Dispose() : gr.Dispose()

    End Sub

    ''' <summary>
    ''' This only switches the direction and the label's sign; the arrows change at the next repaint
    ''' or click.
    ''' </summary>
    Private Sub lblOutIn_Click(sender As Object, e As EventArgs)
        'Outcoming / Incomming Clicked
        If FocusMode = 1 Then FocusMode = 2 Else FocusMode = 1
        If FocusMode = 1 Then lblOutIn.Text = "> <"
        If FocusMode = 2 Then lblOutIn.Text = "< >"
    End Sub

    ''' <summary>
    ''' True while the consistency colouring is on; CheckScenario resets it.
    ''' </summary>
    Dim CheckFlag As Boolean
    ''' <summary>
    ''' Toggles the colouring and relabels; the labels to the right are re-laid because the
    ''' auto-sized width changes with the text, then ConsCheck recolours.
    ''' </summary>
    Private Sub lblCheck_Click(sender As Object, e As EventArgs)
        CheckFlag = Not CheckFlag
        If CheckFlag = True Then
            lblCheck.Text = X_PresConsCheck2
        Else
            lblCheck.Text = X_PresConsCheck1
        End If
        lblSave.Left = lblCheck.Left + lblCheck.Width + 10
        lblOutIn.Left = lblSave.Left + lblSave.Width + 10
        lblDrivers.Left = lblOutIn.Left + lblOutIn.Width + 10
        ConsCheck()
    End Sub

    ''' <summary>
    ''' For every option j of every descriptor i, sums the CIM entries from all descriptors' current
    ''' options (Sched). With CheckFlag on, each option label is tinted by the smallest margin
    ''' Sched(i, Scn(i)) + Imax - Sched(i, j) over the descriptor's other options; otherwise all
    ''' labels go back to beige.
    ''' </summary>
    Private Sub ConsCheck()
        Dim i, j, k, OpnNr As Integer
        ' ZusZahlM columns leave room for every descriptor's options.
        Dim Sched(DesZahl, ZusZahlM) As Integer
        Dim Expla(DesZahl) As Integer
        Dim MaxEx As Integer
        Dim Rd, Gr, Bl As Short
        Dim Help As Single

        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                OpnNr = 0
                For k = 1 To DesZahl
                    OpnNr = OpnNr + CIM(k, Scn(k), i, j)
                Next k
                Sched(i, j) = OpnNr
            Next j
        Next i

        If CheckFlag Then
            ' MaxEx starts at 1, so the divisions below never divide by zero.
            MaxEx = 1
            For i = 1 To DesZahl
                ' 1000 starts the minimum search; a descriptor with only one option keeps it and
                ' is tinted as the strongest positive case.
                Expla(i) = 1000
                For j = 1 To ZusZahl(i)
                    If j <> Scn(i) Then
                        k = Sched(i, Scn(i)) + Imax - Sched(i, j)
                        If k < Expla(i) Then Expla(i) = k
                    End If
                Next j
                If Math.Abs(Expla(i)) > MaxEx Then MaxEx = Math.Abs(Expla(i))
            Next i
        End If

        For i = 1 To DesZahl
            'Faerbung hinzufuegen
            If CheckFlag Then
                If Expla(i) = 0 Then lblVar(i).BackColor = Color.Beige ' Neutral
                If Expla(i) > 0 Then
                    ' Positive margins map to Help from 0.3 to 1, fading from near white to
                    ' RGB(182, 207, 135). Expla 2 with MaxEx 4 gives Help 0.65 and RGB(207, 223,
                    ' 177).
                    Help = CSng(0.7 * (Expla(i) / MaxEx) + 0.3)
                    Rd = CShort(Int(255 - 73 * Help))
                    Gr = CShort(Int(255 - 48 * Help))
                    Bl = CShort(Int(255 - 120 * Help))
                    lblVar(i).BackColor = Color.FromArgb(Rd, Gr, Bl)
                End If
                If Expla(i) < 0 Then
                    ' Negative margins map to Help from -0.3 to -1, reaching RGB(253, 178, 121) at
                    ' the extreme.
                    Help = CSng(0.7 * (Expla(i) / MaxEx) - 0.3)
                    Rd = CShort(Int(255 + 2 * Help))
                    Gr = CShort(Int(255 + 77 * Help))
                    Bl = CShort(Int(255 + 134 * Help))
                    lblVar(i).BackColor = Color.FromArgb(Rd, Gr, Bl)
                End If
            Else
                lblVar(i).BackColor = Color.Beige
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Hides what the view in cmdIndex put on screen and clears painted graphics, so it must run
    ''' before cmdIndex changes; frmPresCom and txtExplan are hidden in every case. Only the
    ''' descriptor-list branch resets cmdIndex to 0.
    ''' </summary>
    Private Sub CheckOut()
        'Exit / CheckOut Screens
        Dim i As Integer

        frmPresCom.Visible = False
        txtExplan.Visible = False
        If cmdIndex = 1 Then
            webAbout.Visible = False
            txtAbout.Visible = False
        End If
        If cmdIndex = 2 Then
            AutoScroll = False
            For i = 1 To DesZahl
                lblDes(i).Visible = False
                lblControl(i).Visible = False
                lblControl(i).ForeColor = Color.White
            Next i
            ' The option labels used by an expanded list are hidden up to ZusZahlM.
            For i = 1 To ZusZahlM
                lblVar(i).Visible = False
            Next i
            lblBalance.Visible = False
            cmdIndex = 0
        End If
        If cmdIndex = 3 Then
            Dim g As Graphics
            g = Me.CreateGraphics
            g.Clear(Color.LightGray)
            g.Dispose()
            webDisplay.Visible = False
        End If
        If cmdIndex = 4 Then
            webAbout.Visible = False
        End If
        If cmdIndex = 5 Then
            For i = 1 To SznZahl
                cmdScen(i).Visible = False
            Next i
        End If
        ' The grid branch clears arrows, hides all grid labels, restores beige and ends focus, so
        ' Paint stops drawing arrows.
        If cmdIndex = 6 Then
            Dim g As Graphics
            g = Me.CreateGraphics
            g.Clear(Color.LightGray)
            g.Dispose()
            lblTitel.Visible = False
            lblCheck.Visible = False
            lblSave.Visible = False
            lblOutIn.Visible = False
            lblDrivers.Visible = False
            lblStory.Visible = False
            lblScalePlus.Visible = False
            lblScaleMinus.Visible = False
            lblBalance.Visible = False
            For i = 1 To DesZahl
                lblDes(i).Visible = False
                lblVar(i).Visible = False
                lblVar(i).BackColor = Color.Beige
                lblControl(i).Visible = False
            Next i
            FocusStatus = False
        End If
    End Sub

    ''' <summary>
    ''' Fills SzenTab with one row per stored scenario (column 0 its number, columns 1..DesZahl its
    ''' options, read from SznList as in cmdScen_Click) plus an all-zero extra row. Index is set to
    ''' the identity order. The HTML that Auswertung.Tableau leaves in T_Tableau is then shown in
    ''' webAbout.
    ''' </summary>
    Private Sub cmdTableau_Click(sender As Object, e As EventArgs) Handles cmdTableau.Click
        Dim i, j As Integer

        ReDim SzenTab(SznZahl + 1, DesZahl)
        CheckOut()
        With webAbout
            .Left = 220
            .Width = Me.Width - 250
            .Top = grpPresenter.Top
            .Height = grpPresenter.Height
            .Visible = True
        End With

        For j = 1 To SznZahl
            SzenTab(j, 0) = j
            For i = 1 To DesZahl
                SzenTab(j, i) = CInt(Val(Mid(SznList(j), (2 * i), 1))) '„22“ Descriptor 2 = Option 2
            Next i
        Next j
        For i = 1 To DesZahl
            SzenTab(SznZahl + 1, i) = 0
            Index(i) = i
        Next i

        Call Auswertung.Tableau()
        webAbout.DocumentText = T_Tableau
        ' cmdIndex 4 tells CheckOut to hide webAbout, which this view shares with the text page.
        cmdIndex = 4
    End Sub

    ''' <summary>
    ''' Drawings made through CreateGraphics vanish when the form repaints, so each repaint redraws
    ''' the arrows of a focused grid or the database matrix.
    ''' </summary>
    Private Sub frmPresenter_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If FocusStatus And FocusMode = 1 Then PaintArrows()
        If FocusStatus And FocusMode = 2 Then PaintOutgoingArrows()
        If cmdIndex = 3 Then PaintDatabase()
    End Sub

    ''' <summary>
    ''' Builds the descriptor list. All names share one width (the widest, capped at two thirds of
    ''' the space right of the menu) and are stacked 1.2 row heights apart and centred. Each has a
    ''' "+" control label on its left that lblControl_Click uses to expand it.
    ''' </summary>
    Private Sub cmdDescriptors_Click(sender As Object, e As EventArgs) Handles cmdDescriptors.Click
        Dim Zei, Spa As Integer
        Dim Bre, i As Integer

        CheckOut()
        For i = 1 To DesZahl
            With lblDes(i)
                .BackColor = Color.Tan
                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.MiddleLeft
                .AutoEllipsis = True
                .AutoSize = True
                .Text = DesName(i)
                ' Bre starts at 0 and picks up the widest auto-sized label.
                If .Width > Bre Then Bre = .Width
            End With
        Next i

        If Bre > 2 * (Me.Width - 220) \ 3 Then Bre = 2 * (Me.Width - 220) \ 3 'Resizing automatically
        ' Centres a block 1.5·Bre wide in the space right of x = 220.
        Spa = 220 + (Me.Width - 220 - 3 * Bre \ 2) \ 2
        Zei = CInt(Int(1.2 * lblDes(1).Height))
        For i = 1 To DesZahl
            With lblDes(i)
                .AutoSize = False
                .Width = Bre
                .Height = Zei
                .Left = Spa
                .Top = CInt(20 + 1.2 * (i - 1) * Zei)
                .Visible = True
                ' Scrolling turns on once a label reaches past the form's bottom.
                If lblDes(i).Top + Zei > Me.Height Then AutoScroll = True
            End With
        Next i
        For i = 1 To DesZahl
            With lblControl(i)
                .Text = "+"
                .Left = lblDes(i).Left - .Width
                .Top = lblDes(i).Top
                .Visible = True
            End With
        Next i

        cmdIndex = 2
    End Sub

    ''' <summary>
    ''' Also wired to Me.Click, so the sender check limits it to clicks on lblBalance in the
    ''' descriptor list. "?" opens the expanded descriptor's own text (Texte(FocusDes, 0)) beside
    ''' the label and switches to "X"; a second click closes it.
    ''' </summary>
    Private Sub lblBalance_Click(sender As Object, e As EventArgs) Handles Me.Click
        If cmdIndex <> 2 Or sender IsNot lblBalance Then Exit Sub
        If lblBalance.Text = "?" Then
            lblBalance.Text = "X"
            txtExplan.Text = Texte(FocusDes, 0)
            txtExplan.Top = lblBalance.Top
            txtExplan.Left = lblBalance.Left + lblBalance.Width + 10
            'Auto resizing
            txtExplan.Width = CInt(0.75 * (Me.Width - lblBalance.Left))
            txtExplan.Visible = True
        Else

            lblBalance.Text = "?"
            txtExplan.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the grid's current options as a new scenario. It appends the option string and fills
    ''' the new entries of gList, KO, NIK and W through Auswertung and IK_Anzahl. The scenario is
    ''' named "MyScenario" with a running number, that name is flashed on the save label, and a
    ''' hidden button is created so the scenario list shows it.
    ''' </summary>
    Private Sub lblSave_Click(sender As Object, e As EventArgs)
        Dim i As Integer
        Dim s As String

        ' The cap at 100 keeps SznZahl within cmdScen, which Load sized to the starting count plus
        ' 100.
        If SznZahl >= 100 Then
            MsgBox("Maximum number of presenter scenarios exceeded!")
            Exit Sub
        End If
        ' With no stored scenarios, the shared lists are dimensioned here to 10000 entries before
        ' the first one is written.
        If SznZahl = 0 Then 'Falls Presenter als erstes Fenster aufgerufen wird
            ReDim gList(10000)
            ReDim SznList(10000)
            ReDim SznTitel(10000)
            ReDim W(10000) 'Dimensionierung eventuell anpassen
            ReDim KO(10000)
            ReDim NIK(10000)
        End If

        MyScenNr = MyScenNr + 1
        SznZahl = SznZahl + 1
        For i = 1 To DesZahl
            ' Built with Str, giving " 2 1 3"-style strings that cmdScen_Click and lblDes_Click
            ' read back.
            SznList(SznZahl) = SznList(SznZahl) + Str(Scn(i))
        Next
        gList(SznZahl) = 0
        KO(SznZahl) = Auswertung.ConIdx(SznZahl)
        NIK(SznZahl) = IK_Anzahl
        W(SznZahl) = Auswertung.TIS(SznZahl)
        SznTitel(SznZahl) = "MyScenario" + Str(MyScenNr)
        Call Auswertung.Protokoll_Fenster()

        Me.Focus()
        lblSave.BackColor = Color.IndianRed
        s = lblSave.Text
        lblSave.Text = SznTitel(SznZahl)
        ' Refresh paints the red label before the half-second Sleep blocks the UI thread;
        ' afterwards the original look returns.
        Me.Refresh()
        Threading.Thread.Sleep(500) '[ms] 1 sec = 1000ms
        lblSave.BackColor = Color.DarkSlateGray
        lblSave.Text = s

        ' No "(a)"-style suffix is added; the button stays hidden until cmdInside_Click lists it.
        cmdScen(SznZahl) = New Button
        With cmdScen(SznZahl)
            .Parent = Me
            .Parent.Controls.Add(cmdScen(SznZahl))
            .AutoSize = True
            .TabIndex = SznZahl
            .Font = New Font("Arial", Int(1.25 * SGrad), FontStyle.Bold)
            .Text = SznTitel(SznZahl)
            ScenTit(SznZahl) = .Text
            AddHandler .Click, AddressOf cmdScen_Click
            .Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Builds an HTML justification page for the current scenario in frmKomment. For each
    ''' descriptor it gathers the descriptors whose current option has a nonzero CIM entry toward
    ''' its own option. These are sorted from strongest positive to strongest negative and shown as
    ''' tinted cells in one table row. Each cell links to an anchor further down holding that pair's
    ''' text; anchors are written for every nonempty Texte entry.
    ''' </summary>
    Private Sub lblDrivers_Click(sender As Object, e As EventArgs)
        Dim OpnInZ, i, j, Kombibuchung, h As Integer
        ' Exp(i, n) and Indx(i, n) hold the n-th nonzero entry acting on descriptor i and its
        ' source descriptor; ExpZahl(i) counts them.
        Dim Exp(DesZahl, DesZahl), MaxEx As Integer
        Dim Indx(DesZahl, DesZahl), MaxInd As Integer
        Dim ExpZahl(DesZahl) As Integer
        Dim StringColor As String
        Dim StrInpColor As String
        Dim SorF As Boolean
        Dim Dummy As Single
        Dim MyExplan As String

        MaxInd = 0
        MaxEx = 0
        For i = 1 To DesZahl
            OpnInZ = 0
            For j = 1 To DesZahl
                Kombibuchung = CIM(j, Scn(j), i, Scn(i))
                If Kombibuchung <> 0 Then
                    OpnInZ = OpnInZ + 1
                    Exp(i, OpnInZ) = Kombibuchung
                    Indx(i, OpnInZ) = j
                End If
                ' MaxEx is the largest magnitude over all pairs; it stays 0 only when every entry
                ' is zero, and then no cell is built and nothing is divided by it.
                If Math.Abs(Kombibuchung) > MaxEx Then MaxEx = Math.Abs(Kombibuchung)
            Next j
            ExpZahl(i) = OpnInZ
            If OpnInZ > MaxInd Then MaxInd = OpnInZ
        Next i

        For i = 1 To DesZahl
            ' Bubble sort repeats passes until one makes no swap, keeping Exp and Indx paired;
            ' {-1, 3, 2} becomes {3, 2, -1}.
            Do
                SorF = True
                For j = 1 To ExpZahl(i) - 1
                    If Exp(i, j + 1) > Exp(i, j) Then
                        SorF = False
                        Kombibuchung = Exp(i, j) : Exp(i, j) = Exp(i, j + 1) : Exp(i, j + 1) = Kombibuchung 'Swaps
                        Kombibuchung = Indx(i, j) : Indx(i, j) = Indx(i, j + 1) : Indx(i, j + 1) = Kombibuchung
                    End If
                Next j
            Loop Until SorF
        Next i

        ' The table's font size in points is SGrad.
        StrInpColor = Str(SGrad)
        frmKomment.Show()
        frmKomment.Text = X_ScenJust
        MyExplan = "<html>"
        MyExplan = MyExplan + "<head>"
        MyExplan = MyExplan + "<style type='text/css'>"
        MyExplan = MyExplan + "a:link { text-decoration:none; color:#000000; }"
        MyExplan = MyExplan + "a:visited { text-decoration:none; color:#000000; }"
        MyExplan = MyExplan + "</style>"
        MyExplan = MyExplan + "</head>"
        MyExplan = MyExplan + "<font face='Arial'><table cellpadding=3 style='font-size: " + StrInpColor + "pt;'>"
        For i = 1 To DesZahl

            MyExplan = MyExplan + "<tr><td bgcolor='#DDD9C3'>" + DesName(i) + ":<br>" + ZusName(i, Scn(i)) + "</td><td>"

            If ExpZahl(i) > 0 Then
                MyExplan = MyExplan + "&larr;</td>"
            Else
                MyExplan = MyExplan + "</td>"
            End If

            For j = 1 To ExpZahl(i)
                Dummy = CSng(Exp(i, j) / MaxEx)
                StringColor = "#"
                If Dummy > 0 Then
                    ' Same colour ramp as ConsCheck but without the 0.3 offset; every channel
                    ' stays between 121 and 255, so Hex always gives two digits and a full
                    ' #RRGGBB.
                    StringColor = StringColor + Hex(Int(255 - 73 * Dummy))
                    StringColor = StringColor + Hex(Int(255 - 48 * Dummy))
                    StringColor = StringColor + Hex(Int(255 - 120 * Dummy))
                Else
                    StringColor = StringColor + Hex(Int(255 + 2 * Dummy))
                    StringColor = StringColor + Hex(Int(255 + 77 * Dummy))
                    StringColor = StringColor + Hex(Int(255 + 134 * Dummy))
                End If
                h = Indx(i, j)
                ' The href "#" + Str(h) + " > " + Str(i) matches the id Str(i) + " > " + Str(j)
                ' written below for Texte(h, i), leading spaces included, so each cell jumps to
                ' the text with source h and target i.
                MyExplan = MyExplan + "<td bgcolor='" + StringColor + "'><a href='#" + Str(h) + " > " + Str(i) + "'>" + DesName(h) + ":<br>" + ZusName(h, Scn(h)) + "</a></td>"
            Next j

            ' Pads short rows to MaxInd cells so every row has the same column count.
            For j = 1 To MaxInd - ExpZahl(i)
                MyExplan = MyExplan + "<td></td>"
            Next j

            MyExplan = MyExplan + "</tr>"

            ' A blank row of MaxInd + 2 cells separates descriptors.
            If i < DesZahl Then
                MyExplan = MyExplan + "<tr>"
                For j = 1 To MaxInd + 2
                    MyExplan = MyExplan + "<td></td>"
                Next j
                MyExplan = MyExplan + "</tr>"
            End If

        Next i
        MyExplan = MyExplan + "</table><br><br><br><br><small>"

        For i = 1 To DesZahl
            For j = 1 To DesZahl
                If Texte(i, j) <> "" Then
                    MyExplan = MyExplan + "<a id='" + Str(i) + " > " + Str(j) + "'>" + DesName(i) + " > " + DesName(j) + ":</a><br>"
                    MyExplan = MyExplan + Texte(i, j) + "<br>"
                    MyExplan = MyExplan + "<a href='#'>=>" + X_ScenJustLink + "</a><br><br>"
                End If
            Next j
        Next i
        MyExplan = MyExplan + "</small></font></html>"
        frmKomment.webKomment.DocumentText = MyExplan

    End Sub

    Private Sub lblStory_Click(sender As Object, e As EventArgs)
        MsgBox("Story")
    End Sub

    ''' <summary>
    ''' A larger ScaleFac raises the fit factor in CheckScenario, so cells shrink less; when they
    ''' already need no shrinking, CheckScenario takes the 5 back off.
    ''' </summary>
    Private Sub lblScalePlus_Click(sender As Object, e As EventArgs)
        ScaleFac = ScaleFac + 5
        CheckScenario()
    End Sub

    Private Sub lblScaleMinus_Click(sender As Object, e As EventArgs)
        ' ScaleFac never goes below 5; a smaller value lowers the fit factor, so cells shrink
        ' more.
        If ScaleFac > 5 Then ScaleFac = ScaleFac - 5
        CheckScenario()
    End Sub

    Private Sub Environments()

    End Sub

    ''' <summary>
    ''' Re-spaces the menu buttons as Load does, but with a 40-pixel rather than 20-pixel margin.
    ''' Once Estab is set, it keeps the bottom labels 25 pixels above the client bottom, the + and -
    ''' labels at the right edge, and the text page sized to the form.
    ''' </summary>
    Private Sub frmPresenter_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        'Anpassung an Formulargröße

        'Panel Buttons
        grpPresenter.Height = Me.ClientRectangle.Height - 40
        Dim k, h As Integer
        h = cmdAbout.Height
        k = (grpPresenter.Height - 6 * h) \ 7
        cmdAbout.Top = k
        cmdDescriptors.Top = 2 * k + h
        cmdDatabase.Top = 3 * k + 2 * h
        cmdTableau.Top = 4 * k + 3 * h
        cmdInside.Top = 5 * k + 4 * h
        cmdMyScenario.Top = 6 * k + 5 * h

        If Estab Then
            lblCheck.Top = Me.ClientRectangle.Height - lblCheck.Height - 25
            lblSave.Top = Me.ClientRectangle.Height - lblSave.Height - 25
            lblStory.Top = Me.ClientRectangle.Height - lblStory.Height - 25
            lblScalePlus.Top = Me.ClientRectangle.Height - lblCheck.Height - 25
            lblScaleMinus.Top = Me.ClientRectangle.Height - lblCheck.Height - 25
            lblOutIn.Top = Me.ClientRectangle.Height - lblOutIn.Height - 25
            lblDrivers.Top = Me.ClientRectangle.Height - lblDrivers.Height - 25
            lblScalePlus.Left = Me.Width - 2 * lblScalePlus.Width - 40
            lblScaleMinus.Left = Me.Width - lblScaleMinus.Width - 35
            If txtAbout.Visible Then
                txtAbout.Width = Me.Width - 300
                txtAbout.Height = Me.Height - 200
            End If
            If webAbout.Visible Then
                webAbout.Width = Me.Width - 300
                webAbout.Height = Me.Height - 200
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing this form also closes the comment window it opens.
    ''' </summary>
    Private Sub frmPresenter_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmPresCom.Close()
    End Sub


    ''' <summary>
    ''' Estab is set False before InitializeComponent, so any Resize raised while the designer
    ''' controls are built skips the dynamic labels, which do not exist yet.
    ''' </summary>
    Public Sub New()
        Estab = False
        InitializeComponent()
        Me.MdiParent = frmMain
    End Sub

End Class
