' Stand-in for the maker's OzCalendar month calendar control, which can't be had. A 6 x 7 grid
' of days from MinDate for the month StartYM, with per-day text, left/right marks, colours and a
' picture, its own previous/next month buttons (MonthChanged) and cell clicks and file drops.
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
        End Class

        Private ReadOnly _Cells As New Dictionary(Of Date, DayCell)
        Private _StartYM As Integer = CInt(Today.ToString("yyyyMM"))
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
        Public Property Opacity As Integer = 100
        Public Property PrintKeyEnabled As Boolean
        Public Property SaturdayForeColor As Color = Color.Blue
        Public Property SeparatorColor As Color = Color.LightGray
        Public Property SeparatorWidth As Integer = 1
        Public Property ShowToolTip As Boolean
        Public Property SundayForeColor As Color = Color.Red
        Public Property SundayStart As Boolean = True
        Public Property TextAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property TextFont As Font = SystemFonts.DefaultFont
        Public Property TitleBackColor As Color = Color.Blue
        Public Property TitleFont As Font = SystemFonts.DefaultFont
        Public Property TitleForeColor As Color = Color.White
        Public Property TodayBackColor As Color = Color.Pink
        Public Property ValidDateBackColor As Color = Color.White
        Public Property VerticalLineOnly As Boolean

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
            c.Text = If(c.Text = "" OrElse Not newLine, c.Text & text, c.Text & vbCrLf & text)
            Invalidate()
        End Sub

        Public Function GetText(ByVal d As Date) As String
            Return Cell(d).Text
        End Function

        ''' <summary>Clears the text of every day.</summary>
        Public Sub ClearText(ByVal mode As Integer)
            For Each c As DayCell In _Cells.Values
                c.Text = ""
            Next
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
            Cell(d).ImageFile = file
            Invalidate()
        End Sub
    End Class
End Namespace
