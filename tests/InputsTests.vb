' The jobs that rest on the up/down inputs and the item grid: a block added and changed from the
' dial's edit panel, a memo's date range, the search by period, numeric settings taking effect,
' and the item grid saved into the item buttons. Each runs the program's own handlers.
Imports System.Data.SQLite
Imports System.Reflection

Public Class InputsTests

    Private Shared ReadOnly Day As New Date(2024, 5, 10)

    ' Runs a form's own (private) event handler, as a click or load would.
    Private Shared Sub Raise(ByVal f As Form, ByVal handler As String)
        f.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    Private Shared Function Tm(ByVal col As String) As String
        Return "strftime('%Y-%m-%d %H:%M'," & col & ")"
    End Function

    Private Shared Sub NewDay(ByVal d As Date)
        Fresh()
        _SelDt = d
        _RqChase = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        _ShiftedPrv = False : _ShiftedNxt = False : _AutoShift = False : _AlwDft = False
        _InzItem()
    End Sub

    <Fact>
    Public Sub BlockAddedFromThePanelGoesToTheSelectedDayWithTheTimesEntered()
        NewDay(Day)
        ' The panel held another day (its designer value, or an earlier block) before the day came up empty.
        _Form_Graf._UD_StartTime.IntDate = 20201123
        _ReadScd()
        _ItemSel(-1)
        _Form_Graf._UD_StartTime.IntTime = 93000
        _Form_Graf._UD_EndTime.IntTime = 103000
        _Form_Graf._TB_Comment.Text = "会議"
        _SelItemCd = 2

        Raise(_Form_Graf, "_B_Add_Click")

        Assert.Equal({"2024-05-10 09:30|2024-05-10 10:30|2|会議"},
                     Rows("Select " & Tm("開始日時") & "," & Tm("終了日時") & ",アイテムNo,コメント From 予定データ"))
        Assert.Equal(1, _ScdCnt)
    End Sub

    ' The same start and end as a block already there, an end before the start, or no item: nothing
    ' is added.
    <Theory>
    <InlineData(93000, 103000, 2)>
    <InlineData(103000, 93000, 2)>
    <InlineData(110000, 120000, 0)>
    Public Sub RefusedBlockLeavesTheDayAsItWas(ByVal start As Integer, ByVal finish As Integer, ByVal item As Integer)
        NewDay(Day)
        _AdScdNew(Day.AddHours(9.5), Day.AddHours(10.5), 2, 0, 0, "", "", "会議", 0, "")
        _ReadScd()
        _ItemSel(-1)
        _Form_Graf._UD_StartTime.IntTime = start
        _Form_Graf._UD_EndTime.IntTime = finish
        _SelItemCd = item

        Raise(_Form_Graf, "_B_Add_Click")

        Assert.Equal({"2024-05-10 09:30|2024-05-10 10:30"}, Rows("Select " & Tm("開始日時") & "," & Tm("終了日時") & " From 予定データ"))
    End Sub

    <Fact>
    Public Sub BlockChangedFromThePanelKeepsItsDayAndTakesTheNewTimes()
        NewDay(Day)
        _AdScdNew(Day.AddHours(15), Day.AddHours(18), 3, 0, 0, "", "", "作業", 0, "")
        _ReadScd()
        _ItemSel(0)
        _SelIdx = 0
        _Form_Graf._UD_StartTime.IntTime = 140000
        _Form_Graf._UD_EndTime.IntTime = 163000

        Raise(_Form_Graf, "_B_Upd_Click")

        Assert.Equal({"2024-05-10 14:00|2024-05-10 16:30|作業"},
                     Rows("Select " & Tm("開始日時") & "," & Tm("終了日時") & ",コメント From 予定データ"))
    End Sub

    ' The panel's date and time become the block's start or end: Value = yyyyMMdd.HHmmss. A version 5
    ' database keeps blocks on the selected day, so another date snaps to its start or to the next day.
    <Theory>
    <InlineData(7, "20240511.000500", "2024-05-11 00:05")>
    <InlineData(5, "20240509.230000", "2024-05-10 00:00")>
    <InlineData(5, "20240511.010000", "2024-05-11 00:00")>
    Public Sub PanelValueIsTheDateAndTimeOfTheBlock(ByVal ver As Integer, ByVal value As String, ByVal expected As String)
        NewDay(Day)
        _DBVer = ver
        _Form_Graf._UD_EndTime.Value = Decimal.Parse(value, Globalization.CultureInfo.InvariantCulture)
        Assert.Equal(expected, _UD2DtTm(_Form_Graf._UD_EndTime).ToString("yyyy-MM-dd HH:mm"))
    End Sub

    <Fact>
    Public Sub MemoKeepsTheDateRangeEntered()
        NewDay(Day)
        _Form_Memo._TB_Memo.Text = "出張"
        _Form_Memo._ChkB_Rng.Checked = True
        _Form_Memo._UD_Start.IntDate = 20240512
        _Form_Memo._UD_End.IntDate = 20240510
        ' Leaving the start box pulls it back to the end; the range is then widened from the end box.
        Raise(_Form_Memo, "_UD_Start_LKeave")
        Assert.Equal(20240510, _Form_Memo._UD_Start.IntDate)
        _Form_Memo._UD_End.IntDate = 20240514

        Raise(_Form_Memo, "_B_Add_Click")

        Assert.Equal({"2024-05-10|2024-05-14|出張"}, Rows("Select date(開始日),date(終了日),メモ From メモデータ"))
    End Sub

    ' The period takes in whole days: its first and last day included, a one-day period only that day
    ' (both ends start as today with no time left over), memos by the same days.
    <Theory>
    <InlineData(0, "", "0")>
    <InlineData(-1, "d", "-1,0,m0")>
    Public Sub SearchByPeriodTakesInWholeDays(ByVal first As Integer, ByVal words As String, ByVal expected As String)
        NewDay(Today)
        For i As Integer = -1 To 1
            _AdScdNew(Today.AddDays(i).AddHours(9), Today.AddDays(i).AddHours(10), 1, 0, 0, "", "", "d" & i, 0, "")
        Next
        _AdMemo("dm0", "", Today, Today)
        _Form_Srch._LV.Items.Clear()
        Raise(_Form_Srch, "Me_Load")
        If first <> 0 Then _Form_Srch._UD_Start.IntDate = CInt(Today.AddDays(first).ToString("yyyyMMdd"))
        _Form_Srch._CkB_Bit.Checked = True
        _Form_Srch._T_SchWd.Text = words

        Raise(_Form_Srch, "_B_SchStr_Click")

        Dim found As New List(Of String)
        For Each it As ListViewItem In _Form_Srch._LV.Items
            found.Add(If(it.SubItems(1).Text = "", "m", "") & (CDate(it.Text.Substring(0, 10)) - Today).Days.ToString)
        Next
        Assert.Equal(expected, String.Join(",", found))
    End Sub

    ' Words: a leading "+" joins with And, the others with Or; the item box keeps one item; an empty
    ' search leaves the last results; a hit clicked in the list selects its day and block.
    <Fact>
    Public Sub WordsAndItemThenAHitSelectsItsDayAndBlock()
        NewDay(Today)
        Dim d As Date = Today.AddDays(-3)
        _AdScdNew(d.AddHours(9), d.AddHours(10), 1, 0, 0, "", "", "会議 東京", 0, "")
        _AdScdNew(d.AddHours(13), d.AddHours(14), 2, 0, 0, "", "", "会議 大阪", 0, "")
        _AdScdNew(d.AddHours(15), d.AddHours(16), 2, 0, 0, "", "", "電話", 0, "")
        Raise(_Form_Srch, "Me_Load")
        _Form_Srch._CkB_Bit.Checked = False
        Dim hits = Function() String.Join(" ", _Form_Srch._LV.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))

        _Form_Srch._T_SchWd.Text = "会議 +大阪 電話"
        Raise(_Form_Srch, "_B_SchStr_Click")
        Assert.Equal("13:00 15:00", hits())
        _Form_Srch._T_SchWd.Text = "会議"
        _Form_Srch._CkB_Item.Checked = True
        _Form_Srch._CbB_Item.SelectedIndex = 1
        Raise(_Form_Srch, "_B_SchStr_Click")
        Assert.Equal("13:00", hits())
        _Form_Srch._T_SchWd.Text = " "
        _Form_Srch._CkB_Item.Checked = False
        Raise(_Form_Srch, "_B_SchStr_Click")
        Assert.Equal("13:00", hits())

        Dim shown As IntPtr = _Form_Srch._LV.Handle
        _Form_Srch._LV.Items(0).Selected = True
        Raise(_Form_Srch, "_LV_Click")
        Assert.Equal(d, _SelDt)
        Assert.Equal(1, _SelIdx)
    End Sub

    <Fact>
    Public Sub NumberSettingsTakeEffectWhenTheirValueChanges()
        NewDay(Day)
        _Form_Opt._UD_PlayTime.Value = 30
        _Form_Opt._UD_AlmTime.Value = 2
        _Form_Opt._UD_Vol.Value = 45
        _Form_Opt._UD_CalOpa.Value = 40

        Assert.Equal(30 * 60 * 1000, _Form_Base._Time_MP3Stop.Interval)
        Assert.Equal(2 * 60 * 1000, _Form_Base._Time_AlmStop.Interval)
        Assert.Equal(45, _Volume)
        Assert.Equal(40, _Form_Cal._Cal.Opacity)
    End Sub

    <Fact>
    Public Sub ItemGridEditsAreSavedAndTheItemButtonsFollow()
        NewDay(Day)
        With _Form_Opt._DGV_Item
            .Item(1, 0).Value = "仕事"
            .Item(2, 0).Value = "Gold"
        End With

        ' Saved twice: each save makes the grid again, and the second must still read the right columns.
        Raise(_Form_Opt, "_B_Upd_Item_Click")
        Raise(_Form_Opt, "_B_Upd_Item_Click")

        Assert.Equal({"1|仕事|Gold|Black|1", "2|項目2|LightGreen|Black|1"},
                     Rows("Select アイテムNo,アイテム名,背景色,文字色,有効+0 From アイテムマスター Where アイテムNo <= 2"))
        Assert.Equal("仕事", _Form_Graf._TglB_01.Text)
        Assert.Equal(Color.Gold.ToArgb, _Form_Graf._TglB_01.BackColor.ToArgb)
        Assert.Equal("No.", _Form_Opt._DGV_Item.Columns(0).HeaderText)
    End Sub

End Class
