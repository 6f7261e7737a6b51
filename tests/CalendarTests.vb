' The month calendar (Form_Cal): what a month shows, picking a day and changing the month, the
' calendar's menu, a picture dropped on a day and the calendar options.
Imports System.IO
Imports System.Text
Imports System.Data.SQLite
Imports OzCalendar

Public Class CalendarTests

    ''' <summary>
    ''' The selected day used across these tests. December 2026 starts on a Tuesday, so a
    ''' Sunday-start grid runs from Sun 29 Nov to Sat 2 Jan 2027, which the click and special-day
    ''' cases rely on.
    ''' </summary>
    Private Shared ReadOnly Day As New Date(2026, 12, 10)

    ' A fresh database, the settings' defaults and December 2026 on the calendar.
    Private Shared Function Setup() As String
        ' Each call gives an empty database. The returned folder is where the photo and
        ' Holiday.txt tests put their files.
        Dim dir As String = TestDb.Fresh()
        _ReadIni()
        _SelDt = Day
        _PrvMon = 12
        ' The week start is fixed here because it decides which days of the neighbouring months
        ' appear in the grid.
        _Form_Cal._Cal.SundayStart = True
        ' StartYM is yyyyMM. It has to agree with _SelDt and _PrvMon for the month to be read as
        ' December.
        _Form_Cal._Cal.StartYM = 202612
        Return dir
    End Function

    ''' <summary>
    ''' Opens a new connection on _DBStr for each statement and ignores the affected row count. It
    ''' is used only to seed master tables before _Start reads them.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String)
        Using cn As New SQLiteConnection(_DBStr)
            cn.Open()
            Using cm As New SQLiteCommand(sql, cn)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Start_HolidayAndSpecialDayRowsMarkTheirDays()
        Dim dir As String = TestDb.Fresh()
        ' The holiday is stored as a midnight date-time, but it is expected back in _HolidayList
        ' as the integer yyyyMMdd (20261223).
        Exec("Insert Into 休日マスター Values('2026-12-23 00:00:00','テスト休日')")
        ' Special days are keyed by MMdd only (1224), so they match in any year.
        Exec("Insert Into 記念日マスター Values(1224,'イブ','')")
        Dim ini As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OzScheduler.txt")
        ' The settings file beside the test binary points "DB Place" at the fresh database and is
        ' written in code page 932. It is deleted in Finally so later runs do not start against
        ' this folder.
        File.WriteAllText(ini, "DB Place=" & dir & vbCrLf, Encoding.GetEncoding(932))
        Try
            _Start()
        Finally
            File.Delete(ini)
        End Try
        Assert.Contains(20261223, _HolidayList)
        Assert.Contains(1224, _SpecialDayList)

        ' _Start may move the selected day, so it is reset to the 10th before the month is read.
        _SelDt = Day
        _ReadMonth(True)
        Assert.Equal("テスト休日", _Form_Cal._Cal.GetText(New Date(2026, 12, 23)))
        Assert.Equal("イブ", _Form_Cal._Cal.GetText(New Date(2026, 12, 24)))
    End Sub

    <Fact>
    Public Sub ReadMonth_BlockAndMemoMarkTheirDays()
        Setup()
        _AdScdNew(Day.AddHours(10), Day.AddHours(11), 2, 0, 0, "", "", "会議", 0, "")
        _AdMemo("旅行", "", New Date(2026, 12, 17), New Date(2026, 12, 18))

        _ReadMonth(True)

        ' A block's comment is shown in square brackets and a memo in angle brackets. The memo
        ' shows on each day of its range and not on the 19th.
        Assert.Equal("[会議]", _Form_Cal._Cal.GetText(Day))
        Assert.Equal("<旅行>", _Form_Cal._Cal.GetText(New Date(2026, 12, 17)))
        Assert.Equal("<旅行>", _Form_Cal._Cal.GetText(New Date(2026, 12, 18)))
        Assert.Equal("", _Form_Cal._Cal.GetText(New Date(2026, 12, 19)))
        ' With no range chosen, the month's first and last days carry the range start and end
        ' marks.
        Assert.Equal("始", _Form_Cal._Cal.GetLeftMarked(New Date(2026, 12, 1)))
        Assert.Equal("終", _Form_Cal._Cal.GetLeftMarked(New Date(2026, 12, 31)))
    End Sub

    ' Holiday.txt is taken into 休日マスター and moved to BackUp; later reads come from the table.
    <Fact>
    Public Sub HolidayFile_IsImportedThenReadFromTheTable()
        Dim dir As String = Setup()
        Directory.CreateDirectory(Path.Combine(dir, "BackUp"))
        ' The blank line between the two entries must be skipped, giving exactly two holidays.
        File.WriteAllText(Path.Combine(dir, "Holiday.txt"), "2026/12/29 ファイル休日" & vbCrLf & vbCrLf & "2027/01/01 元日" & vbCrLf, Encoding.GetEncoding(932))

        _Read_Holid()
        Assert.Equal({20261229, 20270101}, _HolidayList.ToArray())
        Assert.False(File.Exists(Path.Combine(dir, "Holiday.txt")))
        ' The imported file is moved, not copied, into BackUp under a Holiday_ name.
        Assert.Single(Directory.GetFiles(Path.Combine(dir, "BackUp"), "Holiday_*.txt"))

        _HolidayList.Clear()
        ' With Holiday.txt gone, this second read can only come from 休日マスター. The names must match
        ' the file's order.
        _Read_Holid()
        Assert.Equal({20261229, 20270101}, _HolidayList.ToArray())
        Assert.Equal({"ファイル休日", "元日"}, _HolidayNameList.ToArray())
    End Sub

    ' A special day is kept as MMdd; the grid of December and of January crosses New Year.
    <Theory>
    <InlineData(202612, 1201, 2026, 12, 1)>
    <InlineData(202612, 101, 2027, 1, 1)>
    <InlineData(202701, 131, 2027, 1, 31)>
    Public Sub SpecialDay_ShowsOnItsDayOfTheGrid(ByVal ym As Integer, ByVal mmdd As Integer, ByVal y As Integer, ByVal m As Integer, ByVal d As Integer)
        Setup()
        _HolidayList.Clear()
        _SpecialDayList.Clear()
        _SpecialDayNameList.Clear()
        _SpecialDayList.Add(mmdd)
        _SpecialDayNameList.Add("記念")
        ' The yyyyMM value is split into year and month, e.g. 202701 gives year 2027 and month 1.
        _SelDt = New Date(ym \ 100, ym Mod 100, 1)

        _ReadMonth(True)

        Assert.Equal("記念", _Form_Cal._Cal.GetText(New Date(y, m, d)))
    End Sub

    <Fact>
    Public Sub CellClick_MovesTheDayAndLoadsItsBlocks()
        Setup()
        _AdScdNew(Day.AddHours(10), Day.AddHours(11), 2, 0, 0, "", "", "会議", 0, "")
        _SelDt = New Date(2026, 12, 15)
        ' The 15th has no blocks, so the count starts at 0 before the click.
        _DtChg()
        Assert.Equal(0, _ScdCnt)

        Raise(_Form_Cal, "_Cal_Click", New OzCellEventArgs With {.CellDate = Day})
        Assert.Equal(Day, _SelDt)
        ' The click loads the clicked day's blocks and updates the date label in the day pane.
        Assert.Equal(1, _ScdCnt)
        Assert.Equal("会議", _Scd(0)._Comment)
        Assert.Equal("12月10日", _Form_Graf._L_DateDisp.Text)

        ' A day of the next month shown in the grid turns the month.
        Raise(_Form_Cal, "_Cal_Click", New OzCellEventArgs With {.CellDate = New Date(2027, 1, 2)})
        ' 2 Jan 2027 lies in the last row of December's grid, so clicking it turns the calendar to
        ' January. _PrvMon follows, and that day has no blocks.
        Assert.Equal(202701, _Form_Cal._Cal.StartYM)
        Assert.Equal(1, _PrvMon)
        Assert.Equal(0, _ScdCnt)
    End Sub

    <Fact>
    Public Sub MonthButton_MovesToTheFirstDayAndMarksTheMonth()
        Setup()
        _AdScdNew(New Date(2027, 1, 1, 9, 0, 0), New Date(2027, 1, 1, 10, 0, 0), 1, 0, 0, "", "", "初詣", 0, "")

        Raise(_Form_Cal, "_Cal_MonthChanged", New OzCalendarEventArgs With {.CalendarYM = 202701})

        Assert.Equal(New Date(2027, 1, 1), _SelDt)
        Assert.Equal(202701, _Form_Cal._Cal.StartYM)
        Assert.Equal(1, _ScdCnt)
        Assert.Equal("[初詣]", _Form_Cal._Cal.GetText(New Date(2027, 1, 1)))
        Assert.Equal("始", _Form_Cal._Cal.GetLeftMarked(New Date(2027, 1, 1)))
        Assert.Equal("終", _Form_Cal._Cal.GetLeftMarked(New Date(2027, 1, 31)))
        ' Changing the month also moves the range end to the new month's last day.
        Assert.Equal(New Date(2027, 1, 31), _PrtTtlDt2)
    End Sub

    <Fact>
    Public Sub Menu_PrintMarkRangeMarksAndRecentMemo()
        Setup()
        _AdMemo("旅行", "", New Date(2026, 12, 17), New Date(2026, 12, 18))
        _ReadMonth(True)
        _PrtCnt = 0
        ' The menu commands act on _Requester, not on _SelDt. _PrtCnt at 0 keeps the print button
        ' off until a day is marked.
        _Requester = New Date(2026, 12, 14)

        _Form_Cal._MI_PrtRq.PerformClick()
        Assert.Equal("印", _Form_Cal._Cal.GetRightMarked(_Requester))
        Assert.True(_Form_Cal._B_Prt.Enabled)
        _Form_Cal._MI_PrtRq.PerformClick()
        Assert.Equal("", _Form_Cal._Cal.GetRightMarked(_Requester))
        Assert.False(_Form_Cal._B_Prt.Enabled)

        ' The range start moves from the 1st to the chosen day; choosing it again unsets it.
        _Form_Cal._MI_Ttl_Start.PerformClick()
        Assert.Equal("", _Form_Cal._Cal.GetLeftMarked(New Date(2026, 12, 1)))
        Assert.Equal("始", _Form_Cal._Cal.GetLeftMarked(_Requester))
        Assert.Equal(_Requester, _PrtTtlDt1)
        Assert.True(_Form_Cal._B_Prt_All.Enabled)
        _Form_Cal._MI_Ttl_Start.PerformClick()
        Assert.Equal(_NullDate, _PrtTtlDt1)
        Assert.False(_Form_Cal._B_Prt_All.Enabled)

        ' Opening the menu lists the recent memos; picking one puts it on the day.
        Raise(_Form_Cal, "_CMS_Cal_Opening", New ComponentModel.CancelEventArgs)
        Assert.Equal("メモ選択 (1)", _Form_Cal._MI_SelMemo_Cal.Text)
        _Form_Cal._MI_SelMemo_Cal.DropDownItems(0).PerformClick()
        Assert.Equal("<旅行>", _Form_Cal._Cal.GetText(_Requester))
    End Sub

    ' A file dropped on a day is copied as that day's picture only when it is a picture; the day is
    ' shown as a click on it shows it.
    <Theory>
    <InlineData(".png", True)>
    <InlineData(".txt", False)>
    Public Sub DroppedFile_IsStoredUnderThePhotosDayFolder(ByVal ext As String, ByVal stored As Boolean)
        Dim dir As String = Setup()
        Dim src As String = Path.Combine(dir, "drop" & ext)
        ' Both cases hold PNG data. Only the extension decides whether the file is stored as a
        ' picture.
        Using bmp As New Bitmap(40, 30)
            bmp.Save(src, Imaging.ImageFormat.Png)
        End Using
        Dim target As New Date(2026, 12, 22)

        Raise(_Form_Cal, "_Cal_CellDropFile", New OzCellEventArgs With {.CellDate = target, .CellFile = src})

        Assert.Equal(target, _SelDt)
        Assert.Equal("12月22日", _Form_Graf._L_DateDisp.Text)
        ' The picture goes under Photos, in a folder named yyMMdd (261222), as 9999_001 plus the
        ' original extension.
        Assert.Equal(stored, File.Exists(Path.Combine(dir, "Photos", "261222", "9999_001" & ext)))
    End Sub

    <Fact>
    Public Sub Options_ReachTheCalendarOnLoadAndFromThePane()
        Dim dir As String = TestDb.Fresh()
        ' Every option is set opposite to the values Setup's tests depend on, so each assertion
        ' shows the file was read.
        File.WriteAllText(Path.Combine(dir, "OzScheduler.txt"),
                          "Japanese Calendar=False" & vbCrLf & "Japanese Day Of Week=False" & vbCrLf &
                          "Sunday Start=False" & vbCrLf & "Calendar Opacity=100" & vbCrLf, Encoding.GetEncoding(932))
        _ReadIni()
        Raise(_Form_Cal, "Me_Load")

        Assert.False(_Form_Cal._Cal.JapaneseCalendar)
        Assert.False(_Form_Cal._Cal.JapaneseHeader)
        Assert.False(_Form_Cal._Cal.SundayStart)
        Assert.Equal(100, _Form_Cal._Cal.Opacity)

        ' Checking the box in the options pane reaches the calendar at once, without another load.
        _Form_Opt._ChkB_SunStr.Checked = True
        Assert.True(_Form_Cal._Cal.SundayStart)
    End Sub

End Class
