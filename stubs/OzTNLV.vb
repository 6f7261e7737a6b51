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

        Private Shared ReadOnly _PicExt As String() = {".bmp", ".jpg", ".jpeg", ".png", ".gif", ".tif", ".tiff"}
        Private _Directory As String

        Public Property OzAutoSaveThumbnail As Boolean
        Public Property OzBackColor As Color
        Public Property OzColorDeapth As ColorDepth = ColorDepth.Depth16Bit
        Public Property OzEnableZip As Boolean
        Public Property OzMultiSelect As Boolean
        Public Property OzSelectedColor As Color
        Public Property OzSelectedFile As String()
        Public Property OzThumbnailSize As Size = New Size(96, 96)

        Public Sub New()
            LargeImageList = New ImageList()
        End Sub

        Public Property OzCheckBox As Boolean
            Get
                Return CheckBoxes
            End Get
            Set(value As Boolean)
                CheckBoxes = value
            End Set
        End Property

        Public Property OzDirectory As String
            Get
                Return _Directory
            End Get
            Set(value As String)
                _Directory = value
                _MakeList()
            End Set
        End Property

        ' Lists the folder's pictures with a thumbnail each, then reports every listed file.
        Private Sub _MakeList()
            BeginUpdate()
            Items.Clear()
            LargeImageList.Images.Clear()
            LargeImageList.ColorDepth = OzColorDeapth
            LargeImageList.ImageSize = OzThumbnailSize
            Dim all As New List(Of String)
            Try
                If Not String.IsNullOrEmpty(_Directory) AndAlso IO.Directory.Exists(_Directory) Then
                    Dim files = IO.Directory.GetFiles(_Directory)
                    Array.Sort(files, StringComparer.OrdinalIgnoreCase)
                    For Each f In files
                        If Not _PicExt.Contains(IO.Path.GetExtension(f).ToLowerInvariant()) Then Continue For
                        Dim thumb = _Thumb(f)
                        If thumb Is Nothing Then Continue For
                        LargeImageList.Images.Add(thumb)
                        Items.Add(New ListViewItem(IO.Path.GetFileName(f), LargeImageList.Images.Count - 1) With {.Tag = f})
                        all.Add(f)
                    Next
                End If
            Finally
                EndUpdate()
            End Try
            RaiseEvent OzMakeListViewCompleted(Me, New OzMakeListViewCompletedEventArgs With {.AllFiles = all.ToArray()})
        End Sub

        ' The picture scaled to fit the thumbnail size, centred; Nothing when it can't be read.
        Private Function _Thumb(ByVal path As String) As Image
            Try
                Using fs = IO.File.OpenRead(path), img = Image.FromStream(fs)
                    Dim sz = OzThumbnailSize
                    Dim r = Math.Min(sz.Width / img.Width, sz.Height / img.Height)
                    Dim w = Math.Max(1, CInt(img.Width * r)), h = Math.Max(1, CInt(img.Height * r))
                    Dim bmp As New Bitmap(sz.Width, sz.Height)
                    Using g = Graphics.FromImage(bmp)
                        g.DrawImage(img, (sz.Width - w) \ 2, (sz.Height - h) \ 2, w, h)
                    End Using
                    Return bmp
                End Using
            Catch
                Return Nothing
            End Try
        End Function

        ' The designer turns OwnerDraw on; the items are drawn the ordinary way.
        Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
            e.DrawDefault = True
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            _RaiseSelected()
        End Sub

        Protected Overrides Sub OnItemChecked(ByVal e As ItemCheckedEventArgs)
            MyBase.OnItemChecked(e)
            _RaiseSelected()
        End Sub

        ' The checked files, or the selected ones when none is checked.
        Private Sub _RaiseSelected()
            Dim its As IEnumerable = SelectedItems
            If CheckedItems.Count > 0 Then its = CheckedItems
            Dim files As New List(Of String)
            For Each it As ListViewItem In its
                files.Add(CStr(it.Tag))
            Next
            OzSelectedFile = files.ToArray()
            RaiseEvent OzSelectedIndexChanged(Me, New OzSelectedIndexChangedEventArgs With {.SelectedFile = OzSelectedFile})
        End Sub
    End Class
End Namespace
