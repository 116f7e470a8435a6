' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not to be had
' here. It holds only the three list controls that frmEnsLad and its designer use, doing the real work:
' listing the files of a folder that match a pattern, moving between folders and choosing a drive.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Class FileListBox
        Inherits ListBox
        Private _Path As String = IO.Directory.GetCurrentDirectory()
        Private _Pattern As String = "*.*"

        Public Property Pattern As String
            Get
                Return _Pattern
            End Get
            Set(value As String)
                _Pattern = value
                Refresh()
            End Set
        End Property

        Public Property Path As String
            Get
                Return _Path
            End Get
            Set(value As String)
                _Path = value
                Refresh()
            End Set
        End Property

        ' The selected file's name without its folder, or "" when none is selected.
        Public ReadOnly Property FileName As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return CStr(SelectedItem)
            End Get
        End Property

        Public Overrides Sub Refresh()
            Items.Clear()
            If IO.Directory.Exists(_Path) Then
                Dim Namen As New List(Of String)
                For Each Muster As String In _Pattern.Split(";"c)
                    For Each Datei As String In IO.Directory.GetFiles(_Path, Muster.Trim())
                        If Not Namen.Contains(IO.Path.GetFileName(Datei)) Then Namen.Add(IO.Path.GetFileName(Datei))
                    Next
                Next
                Namen.Sort(StringComparer.OrdinalIgnoreCase)
                Items.AddRange(Namen.ToArray())
            End If
            MyBase.Refresh()
        End Sub
    End Class

    Public Class DirListBox
        Inherits ListBox
        Private _Path As String = IO.Directory.GetCurrentDirectory()

        Public Event Change As EventHandler

        Public Property Path As String
            Get
                Return _Path
            End Get
            Set(value As String)
                Dim Neu As String = IO.Path.GetFullPath(value)
                If Not IO.Directory.Exists(Neu) Then Exit Property
                _Path = Neu
                Items.Clear()
                If IO.Directory.GetParent(Neu) IsNot Nothing Then Items.Add("..")
                For Each Ordner As String In IO.Directory.GetDirectories(Neu)
                    Items.Add(IO.Path.GetFileName(Ordner))
                Next
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        ' A double-click enters the chosen folder (".." goes up one level).
        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then Path = IO.Path.Combine(_Path, CStr(SelectedItem))
        End Sub
    End Class

    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Items.AddRange(Environment.GetLogicalDrives())
        End Sub

        Public Property Drive As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(value As String)
                SelectedItem = value
            End Set
        End Property
    End Class

End Namespace
