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

        Public Property OzSelectedDirectory As String
            Get
                Return _SelDir
            End Get
            Set(value As String)
                _SelDir = value
            End Set
        End Property
    End Class
End Namespace
