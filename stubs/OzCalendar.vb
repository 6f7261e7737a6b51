' Stand-in for the maker's OzCalendar month calendar control, which can't be had. A 6 x 7 grid
' of days from MinDate for the month StartYM, with per-day text, left/right marks, colours and a
' picture, its own previous/next month buttons (MonthChanged) and cell clicks and file drops.
Imports System.Drawing.Imaging
Imports System.Globalization

Namespace OzCalendar
    Public Class OzCellEventArgs
        Inherits EventArgs
        Public Property CellDate As Date
        Public Property CellFile As String
    End Class

    Public Class OzCalendarEventArgs
        Inherits EventArgs
        Public Property CalendarYM As Integer
    End Class

    Public Class OzCalendar
        Inherits UserControl

        Public Event CellClick(ByVal sender As Object, ByVal e As OzCellEventArgs)
        Public Event CellRightClick(ByVal sender As Object, ByVal e As OzCellEventArgs)
        Public Event CellDropFile(ByVal sender As Object, ByVal e As OzCellEventArgs)
        Public Event MonthChanged(ByVal sender As Object, ByVal e As OzCalendarEventArgs)

        Private Class DayCell
            Public Text As String = ""
            Public LeftMark As String = ""
            Public RightMark As String = ""
            Public RightMarkBack As Color = Color.Empty
            Public Back As Color = Color.Empty
            Public DateColor As Color = Color.Empty
            Public Fore As Color = Color.Empty
            Public ImageFile As String = ""
            Public Image As Image
        End Class

        Private ReadOnly _Cells As New Dictionary(Of Date, DayCell)
        Private _StartYM As Integer = CInt(Today.ToString("yyyyMM"))
        Private _Opacity As Integer = 100
        Private _TitleBackColor As Color = Color.Blue
        Private _TitleForeColor As Color = Color.White
        Private _ActiveDate As Date = Today

        Public Property ActiveDateBackColor As Color = Color.Orange
        Public Property ActiveDateColor As Color = Color.Magenta
        Public Property AllowImageDrop As Boolean
        Public Property BackImageFile As String
        Public Property BackImageOuterFit As Boolean
        Public Property ButtonVisible As Boolean = True
        Public Property CellImageOuterFit As Boolean
        Public Property CellImageOverColor As Boolean
        Public Property DateFont As Font = SystemFonts.DefaultFont
        Public Property DateForeColor As Color = Color.Black
        Public Property DateShadowColor As Color = Color.White
        Public Property DateShadowEnabled As Boolean
        Public Property DoubleClickEnabled As Boolean
        Public Property EnableActiveDateBackColor As Boolean = True
        Public Property EnableTodayBackColor As Boolean = True
        Public Property GridEnabled As Boolean
        Public Property HeaderBackColor As Color = Color.LightGray
        Public Property HeaderFont As Font = SystemFonts.DefaultFont
        Public Property HeaderForeColor As Color = Color.Black
        Public Property HolidayText As Boolean
        Public Property HorizontalLineOnly As Boolean
        Public Property InvalidDateBackColor As Color = Color.Gray
        Public Property InvalidDateForeColor As Color = Color.LightGray
        Public Property InvalidSaturdayForeColor As Color = Color.MidnightBlue
        Public Property InvalidSundayForeColor As Color = Color.DarkRed
        Public Property JapaneseCalendar As Boolean
        Public Property JapaneseHeader As Boolean
        Public Property MarkFont As Font = SystemFonts.DefaultFont
        Public Property MaxCals As Integer = 1
        Public Property MaxColumns As Integer = 1
        Public Property MaxRows As Integer = 1
        Public Property MonthOrientation As Orientation
        Public Property MultiSelect As Boolean
        Public Property PrintKeyEnabled As Boolean
        Public Property SaturdayForeColor As Color = Color.Blue
        Public Property SeparatorColor As Color = Color.LightGray
        Public Property SeparatorWidth As Integer = 1
        Public Property ShowToolTip As Boolean
        Public Property SundayForeColor As Color = Color.Red
        Public Property SundayStart As Boolean = True
        Public Property TextAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property TextFont As Font = SystemFonts.DefaultFont
        Public Property TitleFont As Font = SystemFonts.DefaultFont
        Public Property TodayBackColor As Color = Color.Pink
        Public Property ValidDateBackColor As Color = Color.White
        Public Property VerticalLineOnly As Boolean

        ' The opacity and the title colours show at once, as the month and the day do.
        Public Property Opacity As Integer
            Get
                Return _Opacity
            End Get
            Set(value As Integer)
                _Opacity = value
                Invalidate()
            End Set
        End Property

        Public Property TitleBackColor As Color
            Get
                Return _TitleBackColor
            End Get
            Set(value As Color)
                _TitleBackColor = value
                Invalidate()
            End Set
        End Property

        Public Property TitleForeColor As Color
            Get
                Return _TitleForeColor
            End Get
            Set(value As Color)
                _TitleForeColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The month shown, yyyyMM.</summary>
        Public Property StartYM As Integer
            Get
                Return _StartYM
            End Get
            Set(value As Integer)
                _StartYM = value
                Invalidate()
            End Set
        End Property

        Public Property ActiveDate As Date
            Get
                Return _ActiveDate
            End Get
            Set(value As Date)
                _ActiveDate = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The first day of the 6 x 7 grid: the week start on or before the 1st.</summary>
        Public ReadOnly Property MinDate As Date
            Get
                Dim first As New Date(_StartYM \ 100, _StartYM Mod 100, 1)
                Dim wd As Integer = first.DayOfWeek
                If Not SundayStart Then wd = (wd + 6) Mod 7
                Return first.AddDays(-wd)
            End Get
        End Property

        Public ReadOnly Property MaxDate As Date
            Get
                Return MinDate.AddDays(41)
            End Get
        End Property

        Private Function Cell(ByVal d As Date) As DayCell
            Dim c As DayCell = Nothing
            If Not _Cells.TryGetValue(d.Date, c) Then
                c = New DayCell
                _Cells(d.Date) = c
            End If
            Return c
        End Function

        Public Sub SetText(ByVal d As Date, ByVal text As String)
            Cell(d).Text = text
            Invalidate()
        End Sub

        Public Sub AppendText(ByVal d As Date, ByVal text As String, ByVal newLine As Boolean)
            Dim c As DayCell = Cell(d)
            If c.Text = "" OrElse Not newLine Then c.Text = c.Text & text Else c.Text = c.Text & vbCrLf & text
            Invalidate()
        End Sub

        Public Function GetText(ByVal d As Date) As String
            Return Cell(d).Text
        End Function

        ''' <summary>Clears what was set on every day (text, marks, colours, pictures); the program
        ''' passes 0 only, before it rebuilds the month.</summary>
        Public Sub ClearText(ByVal mode As Integer)
            For Each c As DayCell In _Cells.Values
                If c.Image IsNot Nothing Then c.Image.Dispose()
            Next
            _Cells.Clear()
            Invalidate()
        End Sub

        Public Sub SetLeftMark(ByVal d As Date, ByVal mark As String)
            Cell(d).LeftMark = mark
            Invalidate()
        End Sub

        Public Function GetLeftMarked(ByVal d As Date) As String
            Return Cell(d).LeftMark
        End Function

        Public Sub SetRightMark(ByVal d As Date, ByVal mark As String)
            Cell(d).RightMark = mark
            Invalidate()
        End Sub

        Public Function GetRightMarked(ByVal d As Date) As String
            Return Cell(d).RightMark
        End Function

        Public Sub SetRightMarkBackColor(ByVal d As Date, ByVal col As Color)
            Cell(d).RightMarkBack = col
            Invalidate()
        End Sub

        Public Sub SetBackColor(ByVal d As Date, ByVal col As Color, ByVal all As Boolean)
            Cell(d).Back = col
            Invalidate()
        End Sub

        Public Sub SetDateColor(ByVal d As Date, ByVal col As Color)
            Cell(d).DateColor = col
            Invalidate()
        End Sub

        Public Sub SetForeColor(ByVal d As Date, ByVal col As Color)
            Cell(d).Fore = col
            Invalidate()
        End Sub

        Public Sub SetForeImage(ByVal d As Date, ByVal file As String)
            Dim c As DayCell = Cell(d)
            c.ImageFile = file
            If c.Image IsNot Nothing Then c.Image.Dispose()
            c.Image = Nothing
            ' A small copy is kept, so the file is not held open. Read through IO.FileStream, which
            ' honours MONO_IOMAP (Image.FromFile does not). A file that is no picture stays blank.
            Try
                If file <> "" Then
                    Using fs As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read), src As Image = Image.FromStream(fs)
                        Dim k As Double = Math.Min(1.0, 256.0 / Math.Max(src.Width, src.Height))
                        c.Image = New Bitmap(src, Math.Max(1, CInt(src.Width * k)), Math.Max(1, CInt(src.Height * k)))
                    End Using
                End If
            Catch ex As Exception
            End Try
            Invalidate()
        End Sub

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Private Function FirstDay() As Date
            Return New Date(_StartYM \ 100, _StartYM Mod 100, 1)
        End Function

        Private Function TitleHeight() As Integer
            Return TitleFont.Height + 8
        End Function

        Private Function GridTop() As Integer
            Return TitleHeight() + HeaderFont.Height + 4
        End Function

        Private Function CellRect(ByVal i As Integer) As RectangleF
            Dim w As Single = ClientSize.Width / 7.0F, h As Single = (ClientSize.Height - GridTop()) / 6.0F
            Return New RectangleF((i Mod 7) * w, GridTop() + (i \ 7) * h, w, h)
        End Function

        ''' <summary>The day under a point of the client area, or Nothing outside the grid.</summary>
        Private Function HitDate(ByVal p As Point) As Date?
            For i As Integer = 0 To 41
                If CellRect(i).Contains(p) Then Return MinDate.AddDays(i)
            Next
            Return Nothing
        End Function

        Private Shared Function Format(ByVal a As ContentAlignment) As StringFormat
            Dim v As Integer = CInt(a)
            Dim f As New StringFormat
            f.Alignment = StringAlignment.Far
            If (v And &H111) <> 0 Then
                f.Alignment = StringAlignment.Near
            ElseIf (v And &H222) <> 0 Then
                f.Alignment = StringAlignment.Center
            End If
            f.LineAlignment = StringAlignment.Far
            If v < &H10 Then
                f.LineAlignment = StringAlignment.Near
            ElseIf v < &H100 Then
                f.LineAlignment = StringAlignment.Center
            End If
            Return f
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim th As Integer = TitleHeight(), ht As Integer = GridTop() - th, bw As Integer = th * 3 \ 2
            Dim cw As Single = ClientSize.Width / 7.0F
            Dim first As Date = FirstDay()
            Dim center As StringFormat = Format(ContentAlignment.MiddleCenter)
            g.Clear(BackColor)

            ' Title: year and month (in the Japanese era if asked), and the previous / next buttons.
            Dim ja As New CultureInfo("ja-JP")
            Dim ym As String = "yyyy年M月"
            If JapaneseCalendar Then
                ja.DateTimeFormat.Calendar = New Globalization.JapaneseCalendar()
                ym = "ggy年M月"
            End If
            Using b As New SolidBrush(TitleBackColor)
                g.FillRectangle(b, 0, 0, ClientSize.Width, th)
            End Using
            Using b As New SolidBrush(TitleForeColor)
                g.DrawString(first.ToString(ym, ja), TitleFont, b, New RectangleF(0, 0, ClientSize.Width, th), center)
                If ButtonVisible Then
                    g.DrawString("◀", TitleFont, b, New RectangleF(0, 0, bw, th), center)
                    g.DrawString("▶", TitleFont, b, New RectangleF(ClientSize.Width - bw, 0, bw, th), center)
                End If
            End Using

            ' Weekday header.
            Dim names() As String = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
            If JapaneseHeader Then names = New String() {"日", "月", "火", "水", "木", "金", "土"}
            Using b As New SolidBrush(HeaderBackColor)
                g.FillRectangle(b, 0, th, ClientSize.Width, ht)
            End Using
            Using b As New SolidBrush(HeaderForeColor)
                For col As Integer = 0 To 6
                    Dim n As Integer = col
                    If Not SundayStart Then n = (col + 1) Mod 7
                    g.DrawString(names(n), HeaderFont, b, New RectangleF(col * cw, th, cw, ht), center)
                Next
            End Using

            ' The 42 days.
            Using pen As New Pen(SeparatorColor, SeparatorWidth), ia As New ImageAttributes
                Dim cm As New ColorMatrix
                cm.Matrix33 = Math.Max(0, Math.Min(100, Opacity)) / 100.0F
                ia.SetColorMatrix(cm)
                For i As Integer = 0 To 41
                    Dim d As Date = MinDate.AddDays(i)
                    Dim r As RectangleF = CellRect(i)
                    Dim c As DayCell = Nothing
                    If Not _Cells.TryGetValue(d, c) Then c = New DayCell
                    Dim inMonth As Boolean = d.Month = first.Month

                    Dim back As Color = InvalidDateBackColor
                    If c.Back <> Color.Empty Then
                        back = c.Back
                    ElseIf inMonth Then
                        back = ValidDateBackColor
                    End If
                    If EnableTodayBackColor AndAlso d = Today Then back = TodayBackColor
                    If EnableActiveDateBackColor AndAlso d = _ActiveDate.Date Then back = ActiveDateBackColor
                    g.SetClip(r)
                    Using b As New SolidBrush(back)
                        g.FillRectangle(b, r)
                    End Using

                    If c.Image IsNot Nothing Then
                        Dim iw As Integer = c.Image.Width, ih As Integer = c.Image.Height
                        Dim k As Single = Math.Min(r.Width / iw, r.Height / ih)
                        If CellImageOuterFit Then k = Math.Max(r.Width / iw, r.Height / ih)
                        Dim dest As New RectangleF(r.X + (r.Width - iw * k) / 2, r.Y + (r.Height - ih * k) / 2, iw * k, ih * k)
                        g.DrawImage(c.Image, Rectangle.Round(dest), 0, 0, iw, ih, GraphicsUnit.Pixel, ia)
                    End If

                    ' Top line: left mark, day number, right mark.
                    Dim top As New RectangleF(r.X + 2, r.Y + 1, r.Width - 4, Math.Max(DateFont.GetHeight(g), MarkFont.GetHeight(g)))
                    Dim dc As Color = c.DateColor
                    If dc = Color.Empty Then
                        If d.DayOfWeek = DayOfWeek.Sunday Then
                            If inMonth Then dc = SundayForeColor Else dc = InvalidSundayForeColor
                        ElseIf d.DayOfWeek = DayOfWeek.Saturday Then
                            If inMonth Then dc = SaturdayForeColor Else dc = InvalidSaturdayForeColor
                        Else
                            If inMonth Then dc = DateForeColor Else dc = InvalidDateForeColor
                        End If
                    End If
                    If DateShadowEnabled Then
                        Using b As New SolidBrush(DateShadowColor)
                            g.DrawString(d.Day.ToString(), DateFont, b, New RectangleF(top.X + 1, top.Y + 1, top.Width, top.Height), Format(ContentAlignment.TopCenter))
                        End Using
                    End If
                    Using b As New SolidBrush(dc)
                        g.DrawString(d.Day.ToString(), DateFont, b, top, Format(ContentAlignment.TopCenter))
                    End Using
                    Using b As New SolidBrush(ForeColor)
                        If c.LeftMark <> "" Then g.DrawString(c.LeftMark, MarkFont, b, top, Format(ContentAlignment.TopLeft))
                        If c.RightMark <> "" Then
                            Dim sz As SizeF = g.MeasureString(c.RightMark, MarkFont)
                            If c.RightMarkBack <> Color.Empty Then
                                Using rb As New SolidBrush(c.RightMarkBack)
                                    g.FillRectangle(rb, top.Right - sz.Width, top.Y, sz.Width, sz.Height)
                                End Using
                            End If
                            g.DrawString(c.RightMark, MarkFont, b, top, Format(ContentAlignment.TopRight))
                        End If
                    End Using

                    ' The day's text below the top line.
                    If c.Text <> "" Then
                        Dim fc As Color = ForeColor
                        If c.Fore <> Color.Empty Then fc = c.Fore
                        Using b As New SolidBrush(fc)
                            g.DrawString(c.Text, TextFont, b, New RectangleF(r.X + 1, top.Bottom, r.Width - 2, r.Bottom - top.Bottom), Format(TextAlign))
                        End Using
                    End If
                    g.ResetClip()
                    g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                Next
            End Using
            MyBase.OnPaint(e)
        End Sub

        ' The title buttons change the month and raise MonthChanged; a day raises CellClick or
        ' CellRightClick.
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim bw As Integer = TitleHeight() * 3 \ 2
            If e.Y < TitleHeight() Then
                If Not ButtonVisible OrElse e.Button <> MouseButtons.Left Then Return
                Dim n As Integer = 0
                If e.X < bw Then
                    n = -1
                ElseIf e.X >= ClientSize.Width - bw Then
                    n = 1
                End If
                If n = 0 Then Return
                StartYM = CInt(FirstDay().AddMonths(n).ToString("yyyyMM"))
                RaiseEvent MonthChanged(Me, New OzCalendarEventArgs With {.CalendarYM = _StartYM})
                Return
            End If
            Dim d As Date? = HitDate(e.Location)
            If Not d.HasValue Then Return
            If e.Button = MouseButtons.Left Then
                RaiseEvent CellClick(Me, New OzCellEventArgs With {.CellDate = d.Value})
            ElseIf e.Button = MouseButtons.Right Then
                RaiseEvent CellRightClick(Me, New OzCellEventArgs With {.CellDate = d.Value})
            End If
        End Sub

        ' Copy is offered for files before the DragEnter / DragOver events run, so their handlers
        ' (Form_Cal handles DragEnter) have the last say.
        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            If AllowImageDrop AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
            MyBase.OnDragEnter(e)
        End Sub

        Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
            If AllowImageDrop AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
            MyBase.OnDragOver(e)
        End Sub

        ' Each file dropped on a day raises CellDropFile.
        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            If Not AllowImageDrop OrElse Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Return
            Dim d As Date? = HitDate(PointToClient(New Point(e.X, e.Y)))
            If Not d.HasValue Then Return
            For Each f As String In DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                RaiseEvent CellDropFile(Me, New OzCellEventArgs With {.CellDate = d.Value, .CellFile = f})
            Next
        End Sub
    End Class
End Namespace
