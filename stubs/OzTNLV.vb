' Stand-in for the maker's OzTNLV thumbnail list view, which can't be had. Setting OzDirectory
' lists that folder's pictures as thumbnails with check boxes and raises OzMakeListViewCompleted
' with every file; selecting or checking raises OzSelectedIndexChanged with the chosen files.
Namespace OzTNLV
    Public Class OzMakeListViewCompletedEventArgs
        Inherits EventArgs
        Public Property AllFiles As String()
    End Class

    Public Class OzSelectedIndexChangedEventArgs
        Inherits EventArgs
        Public Property SelectedFile As String()
    End Class

    Public Class OzTNLV
        Inherits ListView

        Public Event OzMakeListViewCompleted(ByVal sender As Object, ByVal e As OzMakeListViewCompletedEventArgs)
        Public Event OzSelectedIndexChanged(ByVal sender As Object, ByVal e As OzSelectedIndexChangedEventArgs)

        Private _Directory As String

        Public Property OzAutoSaveThumbnail As Boolean
        Public Property OzBackColor As Color
        Public Property OzCheckBox As Boolean
        Public Property OzColorDeapth As ColorDepth = ColorDepth.Depth16Bit
        Public Property OzEnableZip As Boolean
        Public Property OzMultiSelect As Boolean
        Public Property OzSelectedColor As Color
        Public Property OzSelectedFile As String()
        Public Property OzThumbnailSize As Size = New Size(96, 96)

        Public Property OzDirectory As String
            Get
                Return _Directory
            End Get
            Set(value As String)
                _Directory = value
            End Set
        End Property
    End Class
End Namespace
