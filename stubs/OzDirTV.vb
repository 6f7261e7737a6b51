' Stand-in for the maker's OzDirTV folder tree, which can't be had. Setting OzSelectedDirectory
' selects that folder; choosing a folder raises OzDirectoryChanged with its path (and, for a
' folder shortcut, DirectoryLink with the folder it points to).
Namespace OzDirTV
    Public Class OzDirectoryChangedEventArgs
        Inherits EventArgs
        Public Property SelectedDirectory As String
        Public Property DirectoryLink As Boolean
        Public Property LinkDirectory As String
    End Class

    Public Class OzDirTreeView
        Inherits TreeView

        Public Event OzDirectoryChanged(ByVal sender As Object, ByVal e As OzDirectoryChangedEventArgs)

        Private _SelDir As String

        Public Property OzEnableHover As Boolean
        Public Property OzEnableThumb As Boolean
        Public Property OzEnableZip As Boolean
        Public Property OzSelectedDrive As String

        ' Roots: the file system root and the user's home. Subfolders are read when a node is expanded.
        Public Sub New()
            Nodes.Add(_NewNode("/", "/"))
            Dim home = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            If home <> "" AndAlso home <> "/" Then Nodes.Add(_NewNode(home, IO.Path.GetFileName(home)))
        End Sub

        Public Property OzSelectedDirectory As String
            Get
                Return _SelDir
            End Get
            Set(value As String)
                _SelDir = value
                If String.IsNullOrEmpty(value) Then Exit Property
                ' Walk down from the root that holds the folder (the longest one), loading each level.
                Dim target = IO.Path.GetFullPath(value).TrimEnd("/"c)
                Dim node As TreeNode = Nothing
                For Each r As TreeNode In Nodes
                    Dim rp = CStr(r.Tag).TrimEnd("/"c)
                    If (target = rp OrElse target.StartsWith(rp & "/")) AndAlso
                       (node Is Nothing OrElse rp.Length > CStr(node.Tag).TrimEnd("/"c).Length) Then node = r
                Next
                For Each part In target.Substring(CStr(node.Tag).TrimEnd("/"c).Length).Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                    _Load(node)
                    Dim sub1 As TreeNode = Nothing
                    For Each c As TreeNode In node.Nodes
                        If sub1 Is Nothing AndAlso IO.Path.GetFileName(CStr(c.Tag)) = part Then sub1 = c
                    Next
                    If sub1 Is Nothing Then Exit For
                    node = sub1
                Next
                node.EnsureVisible()
                If SelectedNode Is node Then _Raise(node) Else SelectedNode = node
            End Set
        End Property

        Protected Overrides Sub OnBeforeExpand(ByVal e As TreeViewCancelEventArgs)
            _Load(e.Node)
            MyBase.OnBeforeExpand(e)
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            If e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing Then _Raise(e.Node)
        End Sub

        ' A folder node; the empty child (no Tag) stands for its not yet read subfolders.
        Private Shared Function _NewNode(ByVal path As String, ByVal text As String) As TreeNode
            Dim n As New TreeNode(text) With {.Tag = path}
            n.Nodes.Add(New TreeNode())
            Return n
        End Function

        ' Reads a node's subfolders and folder shortcuts once; unreadable folders are left out.
        Private Sub _Load(ByVal n As TreeNode)
            If n.Nodes.Count <> 1 OrElse n.Nodes(0).Tag IsNot Nothing Then Exit Sub
            n.Nodes.Clear()
            Try
                Dim dirs = IO.Directory.GetDirectories(CStr(n.Tag))
                Array.Sort(dirs, StringComparer.OrdinalIgnoreCase)
                For Each d In dirs
                    Try
                        Dim hasAny = IO.Directory.EnumerateFileSystemEntries(d).Any()
                        Dim c = _NewNode(d, IO.Path.GetFileName(d))
                        If Not hasAny Then c.Nodes.Clear()
                        n.Nodes.Add(c)
                    Catch
                    End Try
                Next
                Dim files = IO.Directory.GetFiles(CStr(n.Tag))
                Array.Sort(files, StringComparer.OrdinalIgnoreCase)
                For Each f In files
                    If f.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase) AndAlso _LinkTarget(f) <> "" Then
                        n.Nodes.Add(New TreeNode(IO.Path.GetFileNameWithoutExtension(f)) With {.Tag = f})
                    End If
                Next
            Catch
            End Try
        End Sub

        ' The folder a shortcut file points to, or "" when it is not a folder shortcut.
        Private Shared Function _LinkTarget(ByVal lnk As String) As String
            Try
                Dim t = New IWshRuntimeLibrary.WshShortcut(lnk).TargetPath
                If t <> "" AndAlso IO.Directory.Exists(t) Then Return t
            Catch
            End Try
            Return ""
        End Function

        Private Sub _Raise(ByVal n As TreeNode)
            _SelDir = CStr(n.Tag)
            Dim e As New OzDirectoryChangedEventArgs With {.SelectedDirectory = _SelDir}
            If IO.File.Exists(_SelDir) Then
                e.DirectoryLink = True
                e.LinkDirectory = _LinkTarget(_SelDir)
            End If
            RaiseEvent OzDirectoryChanged(Me, e)
        End Sub
    End Class
End Namespace
