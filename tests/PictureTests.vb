' Pictures: picking in the folder tree and thumbnail list, drops on the dial, previews,
' rotate and delete, copies and shortcuts. The pictures are made by each test.
Imports System.IO

Public Class PictureTests

    Private Shared ReadOnly Day As New Date(2024, 5, 10)

    ' A fresh program folder with the day's blocks 00:00-00:50 and 09:00-10:00 loaded, the latter
    ' selected, and a folder of two new pictures, which is returned.
    Private Shared Function Setup(ByRef dir As String) As String
        dir = Fresh()
        For Each x As String In {".bmp", ".jpg", ".jpeg", ".png", ".gif", ".tif", ".tiff"}
            If Not _ExtList.Contains(x) Then _ExtList.Add(x)
        Next
        _SelDt = Day
        _RqCopy = True : _RqLink = False : _RqAsk = False
        _RqPicRPain = False : _Rq2Pain = True
        _DayPreview = False : _AllPreview = False
        _RqChase = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        _ShiftedPrv = False : _ShiftedNxt = False : _AutoShift = False
        _InzItem()
        _AdScdNew(Day.AddHours(9), Day.AddHours(10), 1, 0, 0, "", "", "会議", 0, "")
        _AdScdNew(Day, Day.AddMinutes(50), 2, 0, 0, "", "", "朝", 0, "")
        _ReadScd()
        _SelIdx = Idx(900)
        Dim src As String = dir & "/src"
        Directory.CreateDirectory(src)
        MakePic(src & "/wide.jpg", 80, 60)
        MakePic(src & "/tall.png", 60, 80)
        Return src
    End Function

    Private Shared Sub MakePic(ByVal path As String, ByVal w As Integer, ByVal h As Integer)
        Using bmp As New Bitmap(w, h), fs As New FileStream(path, FileMode.Create)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Orange)
            End Using
            bmp.Save(fs, If(path.EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg))
        End Using
    End Sub

    ' The day's picture folder, names sorted.
    Private Shared Function Photos(ByVal dir As String) As String()
        Dim p As String = dir & "/Photos/240510"
        If Not Directory.Exists(p) Then Return {}
        Return Directory.GetFiles(p).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    ' A click as the button gets it (PerformClick needs the form on screen).
    Private Shared Sub Click(ByVal b As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(b, {EventArgs.Empty})
    End Sub

    Private Shared Function Idx(ByVal time As Integer) As Integer
        Return _Scd.FindIndex(Function(s) s._TimeS1 = time)
    End Function

    ' 現在のブロックの画像を選択 (even after the day's pictures were shown), the tree picks the
    ' folder, the list shows its pictures, 選択 attaches the chosen ones to the selected block; the
    ' block's preview then lists them and the block list counts them.
    <Fact>
    Public Sub PickedPicturesAttachToTheBlock()
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        _DayPreview = True
        _Form_Graf._MI_SelPic.Enabled = True
        _Form_Graf._MI_SelPic.PerformClick()
        Assert.False(_DayPreview)
        _Form_Base._TV_PicSel.OzSelectedDirectory = src
        ' Mono keeps a list's selection only once the list has its window.
        Assert.NotEqual(IntPtr.Zero, _Form_Base._LV_PicSel.Handle)
        For Each it As ListViewItem In _Form_Base._LV_PicSel.Items
            it.Selected = True
        Next

        Click(_Form_Base._B_OK_SelPic)

        Assert.Equal({"0900_001.png", "0900_002.jpg"}, Photos(dir))
        Assert.Equal(2, _ImgCnt)
        Assert.EndsWith("0900_001.png", _SelImg)
        Assert.True(_Scd(Idx(900))._Img)
        Assert.Equal("2枚", _Form_List._LV_Scd.Items(Idx(900)).SubItems(8).Text)
        ' A file beside the pictures that names no time leaves the list as it was.
        File.WriteAllText(dir & "/Photos/240510/Thumbs.db", "")
        _ReadScd()
        Assert.Equal("2枚", _Form_List._LV_Scd.Items(Idx(900)).SubItems(8).Text)
    End Sub

    ' A picture dropped inside a block's slice of the dial is stored for that block and shown
    ' in the floating preview.
    <Fact>
    Public Sub DropOnTheDialAttachesToTheBlockUnderThePoint()
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        ' 00:25 on the 24-hour dial (as _ReadIni places it), at 80% of the radius.
        _Gx = 20 : _GY = 20 : _R = 205
        Dim a As Double = (25 / 1440 * 360 - 90) * Math.PI / 180
        Dim x As Integer = CInt(_Gx + _R + Math.Cos(a) * _R * 0.8), y As Integer = CInt(_GY + _R + Math.Sin(a) * _R * 0.8)

        _DropFile(src & "/wide.jpg", x, y)

        Assert.Equal({"0000_001.jpg"}, Photos(dir))
        Assert.True(_Scd(Idx(0))._Img)
        Assert.False(_Scd(Idx(900))._Img)
        Assert.Equal(1, _ImgCnt)
        Assert.Equal(New Size(300, 225), _Form_Pic._PB.OzSrcBitmap.Size)
    End Sub

    ' Outside the circle the picture becomes the dial background, kept as Photos\BackImage.png.
    <Fact>
    Public Sub DropOutsideTheCircleMakesTheBackground()
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        _Gx = 20 : _GY = 20 : _R = 205
        _UseBackImg = False

        _DropFile(src & "/tall.png", 2, 2)

        Assert.True(_UseBackImg)
        Assert.Equal(New Size(450, 450), _BackBMP.Size)
        Assert.True(File.Exists(dir & "/Photos/BackImage.png"))
        Assert.Empty(Photos(dir))
    End Sub

    ' The day's pictures (dropped on a calendar day or an item button) preview in the right
    ' pane; → and ← step through them in name order; all pictures include the blocks' too.
    <Fact>
    Public Sub DayPicturesPreviewInTheRightPaneWithArrows()
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        _DayPreview = True
        _DropFile(src & "/wide.jpg")
        _DropFile(src & "/tall.png")
        _DropFile(src & "/tall.png", Idx(900))
        Assert.Equal({"0900_001.png", "9999_001.jpg", "9999_002.png"}, Photos(dir))

        _DayPreview = True
        _PreView(True, False)
        Assert.Equal(2, _ImgCnt)
        Assert.EndsWith("9999_001.jpg", _Form_Base._PB_Pic.OzImageFile)
        Click(_Form_Base._B_Nxt_Pic)
        Assert.EndsWith("9999_002.png", _Form_Base._PB_Pic.OzImageFile)
        Click(_Form_Base._B_Prv_Pic)
        Assert.EndsWith("9999_001.jpg", _Form_Base._PB_Pic.OzImageFile)

        _DayPreview = False : _AllPreview = True
        _PreView(True, True)
        Assert.Equal(3, _ImgCnt)
        Assert.EndsWith("9999_002.png", _SelImg)
    End Sub

    ' The floating window is dragged, and hidden by a double-click, by its picture, which fills it.
    <Fact>
    Public Sub TheFloatingWindowIsDraggedAndHiddenByItsPicture()
        _Form_Pic.Location = New Point(100, 100)
        _Form_Pic.Show()
        For Each m As String In {"Down", "Move", "Up"}
            Dim p As Point = If(m = "Down", New Point(10, 10), New Point(30, 25))
            GetType(Control).GetMethod("OnMouse" & m, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(_Form_Pic._PB, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
        Next
        Assert.Equal(New Point(120, 115), _Form_Pic.Location)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(_Form_Pic._PB, {EventArgs.Empty})
        Assert.False(_Form_Pic.Visible)
    End Sub

    ' Rotating renames the previewed picture with _R or _L, or back; the preview turns it.
    <Theory>
    <InlineData("0900_001.jpg", "R", "0900_001_R.jpg")>
    <InlineData("0900_001.jpg", "L", "0900_001_L.jpg")>
    <InlineData("0900_001_R.jpg", "N", "0900_001.jpg")>
    Public Sub RotateRenamesWithTheSuffix(ByVal name As String, ByVal orient As String, ByVal renamed As String)
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        Directory.CreateDirectory(dir & "/Photos/240510")
        File.Copy(src & "/wide.jpg", dir & "/Photos/240510/" & name)

        _RotFile(dir & "\Photos\240510\" & name, orient)

        Assert.Equal({renamed}, Photos(dir))
        Assert.Equal(If(orient = "N", New Size(300, 225), New Size(225, 300)), _Form_Pic._PB.OzSrcBitmap.Size)
    End Sub

    ' Deleting the previewed picture removes the file and the block's count.
    <Fact>
    Public Sub DeleteRemovesThePicture()
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        _DropFile(src & "/wide.jpg", Idx(900))
        _DropFile(src & "/tall.png", Idx(900))

        _RmvFile(_SelImg)

        Assert.Equal({"0900_002.png"}, Photos(dir))
        Assert.Equal(1, _ImgCnt)
        Assert.Equal("1枚", _Form_List._LV_Scd.Items(Idx(900)).SubItems(8).Text)
    End Sub

    ' With Drop Pic Link a shortcut is stored instead of a copy; the right pane's preview shows
    ' the picture through it.
    <Fact>
    Public Sub LinkedPictureIsPreviewedThroughItsShortcut()
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        _RqCopy = False : _RqLink = True

        _DropFile(src & "/tall.png", Idx(900))

        Assert.Equal({"0900_001.lnk"}, Photos(dir))
        Assert.Equal(src & "/tall.png", CType(_Shell.CreateShortcut(dir & "/Photos/240510/0900_001.lnk"), IWshRuntimeLibrary.IWshShortcut).TargetPath)
        Assert.Equal(1, _ImgCnt)
        _RqPicRPain = True
        _PreView(True, False)
        Assert.EndsWith("0900_001.lnk", _Form_Base._PB_Pic.OzImageFile)
        Assert.Equal(New Size(60, 80), _Form_Base._PB_Pic.OzSrcBitmap.Size)
        ' The floating window shows it too.
        _RqPicRPain = False : _Form_Pic._PB.OzSrcBitmap = Nothing
        _PreView(True, False)
        Assert.Equal(New Size(225, 300), _Form_Pic._PB.OzSrcBitmap.Size)
        _Form_Pic.Hide()
    End Sub

    ' The first free number is taken, whatever the extension holding a number; a file that is no
    ' picture, or a shortcut to a missing one, is refused.
    <Theory>
    <InlineData("0900_001.lnk,0900_002.jpg", "tall.png", "0900_003.png")>
    <InlineData("", "notes.txt", "")>
    <InlineData("", "gone.lnk", "")>
    <InlineData("", "wide.lnk", "0900_001.jpg")>
    Public Sub FreeNumberAndAcceptedFiles(ByVal existing As String, ByVal dropped As String, ByVal stored As String)
        Dim dir As String = Nothing
        Dim src As String = Setup(dir)
        Directory.CreateDirectory(dir & "/Photos/240510")
        For Each f As String In existing.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            File.WriteAllText(dir & "/Photos/240510/" & f, "")
        Next
        File.WriteAllText(src & "/notes.txt", "x")
        File.WriteAllText(src & "/gone.lnk", src & "/gone.jpg")
        File.WriteAllText(src & "/wide.lnk", src & "/wide.jpg")
        Dim before As String() = Photos(dir)

        _DropFile(src & "/" & dropped, Idx(900))

        Assert.Equal(If(stored = "", {}, {stored}), Photos(dir).Except(before).ToArray())
    End Sub

End Class
