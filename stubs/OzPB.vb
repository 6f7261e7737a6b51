' Stand-in for the maker's OzPB picture box, which can't be had. With no Oz picture set it is a
' plain PictureBox (Image over BackgroundImage). A picture named by OzImageFile or given as
' OzSrcBitmap is drawn fitted (OzOuterFit: whole picture inside; OzInnerFit: fills the box),
' placed by the Oz align flags, turned a quarter right or left by OzRotateRight/OzRotateLeft (the
' last one set wins), with OzCommentText at its foot when OzEnableComment is set.

Public Class OzPB
    Inherits PictureBox

    Public Enum _EnumSelMode
        None
        Rectangle
    End Enum

    Private _ImageFile As String = ""
    Private _SrcBitmap As Bitmap
    Private _Shown As Bitmap
    Private _RotR, _RotL As Boolean

    Public Property OzAlignBottom As Boolean
    Public Property OzAlignLeft As Boolean
    Public Property OzAlignRight As Boolean
    Public Property OzAlignTop As Boolean
    Public Property OzAlignHightCenter As Boolean = True
    Public Property OzAlignWidthCenter As Boolean = True
    Public Property OzAllowClear As Boolean
    Public Property OzAllowCopyClipBoard As Boolean
    Public Property OzAllowKeyMove As Boolean
    Public Property OzAllowMenu As Boolean
    Public Property OzAllowOuterDrag As Boolean
    Public Property OzAllowPaste As Boolean
    Public Property OzAllowReset As Boolean
    Public Property OzAllowSelect As Boolean
    Public Property OzAllowWheel As Boolean
    Public Property OzAllowZip As Boolean
    Public Property OzAlpha As Single = 1
    Public Property OzAspectRatio As Single
    Public Property OzCurrentScale As Single = 1
    Public Property OzCommentColor As Color = Color.Black
    Public Property OzCommentFont As Font = SystemFonts.DefaultFont
    Public Property OzCommentText As String = ""
    Public Property OzDisplayRectangle As Rectangle
    Public Property OzDotLine As Boolean
    Public Property OzDragOuter As Boolean
    Public Property OzEnableComment As Boolean
    Public Property OzEnableTooltip As Boolean
    Public Property OzFlipHorizontal As Boolean
    Public Property OzFlipVertical As Boolean
    Public Property OzGripHandleColor As Color
    Public Property OzInnerFit As Boolean
    Public Property OzOuterFit As Boolean
    Public Property OzMaximumHeight As Integer
    Public Property OzMaximumWidth As Integer
    Public Property OzMinimumHeight As Integer
    Public Property OzMinimumWidth As Integer
    Public Property OzNormalDrop As Boolean
    Public Property OzNoRotation As Boolean
    Public Property OzSelectedRectangle As Rectangle
    Public Property OzSelectedRectangleColor As Color
    Public Property OzSelectedRectangleWidth As Integer
    Public Property OzSelectMode As _EnumSelMode

    ''' <summary>Path of the picture to show, or of a shortcut (.lnk) to it; "" or "*" shows none.</summary>
    Public Property OzImageFile As String
        Get
            Return _ImageFile
        End Get
        Set(value As String)
            _ImageFile = value
            _SrcBitmap = Nothing
            If IO.Path.GetExtension(value).ToLower = ".lnk" AndAlso IO.File.Exists(value) Then
                value = CType(New IWshRuntimeLibrary.WshShell().CreateShortcut(value), IWshRuntimeLibrary.IWshShortcut).TargetPath
            End If
            If value <> "" AndAlso value <> "*" AndAlso IO.File.Exists(value) Then
                Using fs As IO.Stream = IO.File.OpenRead(value), img As Image = Image.FromStream(fs)
                    _SrcBitmap = New Bitmap(img)
                End Using
            End If
            MakeShown()
        End Set
    End Property

    Public Property OzSrcBitmap As Bitmap
        Get
            Return _SrcBitmap
        End Get
        Set(value As Bitmap)
            _SrcBitmap = value
            MakeShown()
        End Set
    End Property

    Public Property OzRotateRight As Boolean
        Get
            Return _RotR
        End Get
        Set(value As Boolean)
            _RotR = value
            If value Then _RotL = False
            MakeShown()
        End Set
    End Property

    Public Property OzRotateLeft As Boolean
        Get
            Return _RotL
        End Get
        Set(value As Boolean)
            _RotL = value
            If value Then _RotR = False
            MakeShown()
        End Set
    End Property

    Private Sub MakeShown()
        _Shown = Nothing
        If _SrcBitmap IsNot Nothing Then
            _Shown = New Bitmap(_SrcBitmap)
            If _RotR AndAlso Not OzNoRotation Then _Shown.RotateFlip(RotateFlipType.Rotate90FlipNone)
            If _RotL AndAlso Not OzNoRotation Then _Shown.RotateFlip(RotateFlipType.Rotate270FlipNone)
            If OzFlipHorizontal Then _Shown.RotateFlip(RotateFlipType.RotateNoneFlipX)
            If OzFlipVertical Then _Shown.RotateFlip(RotateFlipType.RotateNoneFlipY)
        End If
        Invalidate()
    End Sub

    ''' <summary>Where the shown picture goes inside the box, as the fit and align flags say.</summary>
    Private Function PictureRectangle() As Rectangle
        Dim sw As Integer = _Shown.Width, sh As Integer = _Shown.Height
        Dim sx As Double = ClientSize.Width / sw, sy As Double = ClientSize.Height / sh
        Dim sc As Double = 1
        If OzOuterFit Then sc = Math.Min(sx, sy)
        If OzInnerFit Then sc = Math.Max(sx, sy)
        Dim w As Integer = CInt(sw * sc), h As Integer = CInt(sh * sc)
        Dim x As Integer = (ClientSize.Width - w) \ 2, y As Integer = (ClientSize.Height - h) \ 2
        If OzAlignLeft Then
            x = 0
        ElseIf OzAlignRight Then
            x = ClientSize.Width - w
        End If
        If OzAlignTop Then
            y = 0
        ElseIf OzAlignBottom Then
            y = ClientSize.Height - h
        End If
        Return New Rectangle(x, y, w, h)
    End Function

    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        If _Shown IsNot Nothing Then
            Dim r As Rectangle = PictureRectangle()
            pe.Graphics.DrawImage(_Shown, r)
            If OzEnableComment AndAlso OzCommentText <> "" Then
                Using b As New SolidBrush(OzCommentColor)
                    pe.Graphics.DrawString(OzCommentText, OzCommentFont, b, Math.Max(0, r.X) + 2, Math.Min(ClientSize.Height, r.Bottom) - OzCommentFont.Height - 2)
                End Using
            End If
        End If
        MyBase.OnPaint(pe)
    End Sub
End Class
