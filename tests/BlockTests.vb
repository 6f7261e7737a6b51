' Work on the day's blocks: delete, item buttons, recent comments, the
' comment and sub-data dialogs, copy and paste, merge/invert/fill/delete-all, selecting a block,
' the mix and chase views, and the CSV and SQL imports. Each goes through the program's own
' handlers; the dial's context menu is opened with the pointer over the dial, as a right-click
' does, and the dialogs are answered while they are up.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports System.Text

Public Class BlockTests

    Private Shared ReadOnly Day As New Date(2024, 5, 10)
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function Setup(Optional ByVal d As Date = Nothing) As String
        Setup = Fresh()
        _Gx = 20 : _GY = 20 : _R = 205 : _DayMin = 1440 : _AlignTime = 5 : _SelItemCd = 1
        _SelDt = If(d = Nothing, Day, d)
        TogglesOff()
        _RqChase = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        _ShiftedPrv = False : _ShiftedNxt = False : _AutoShift = False : _AlwDft = False
        _RqOutSQL = False : _CpyRq = 0 : _UseComment.Clear()
        _InzItem()
        _ChkTmplt()
    End Function

    ' The mix and chase toggles are shared between tests; each test starts with them off.
    Private Shared Sub TogglesOff()
        _Form_Graf._TglB_SftPrv.Checked = False
        _Form_Graf._TglB_SftNxt.Checked = False
        _Form_Graf._TglB_Chase.Checked = False
    End Sub

    Private Shared Sub Add(ByVal h1 As Double, ByVal h2 As Double, ByVal item As Integer, ByVal cmnt As String, Optional ByVal subData As String = "")
        _AdScdNew(_SelDt.AddHours(h1), _SelDt.AddHours(h2), item, 0, 0, "", "", cmnt, 0, subData)
    End Sub

    ''' <summary>The blocks in 予定データ as "dd HH:mm-dd HH:mm/item/comment", in start order.</summary>
    Private Shared Function Rows(Optional ByVal col As String = "コメント") As String
        Dim l As New List(Of String)
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand("Select 開始日時,終了日時,アイテムNo," & col & " From 予定データ Order By 開始日時", con)
            con.Open()
            Using r As SQLiteDataReader = cmd.ExecuteReader()
                While r.Read()
                    l.Add(r.GetDateTime(0).ToString("dd HH:mm") & "-" & r.GetDateTime(1).ToString("dd HH:mm") & "/" & r(2).ToString & "/" & r(3).ToString)
                End While
            End Using
        End Using
        Return String.Join(" ", l)
    End Function

    ''' <summary>The pointer over the dial at the given hour, 150 px out from the centre.</summary>
    Private Shared Sub Over(ByVal hour As Double)
        Dim a As Double = hour * Math.PI / 12
        Cursor.Position = _Form_Graf._PB.PointToScreen(New Point(_Gx + _R + CInt(150 * Math.Sin(a)), _GY + _R - CInt(150 * Math.Cos(a))))
    End Sub

    ''' <summary>Right-click on the dial at the given hour: the context menu opens there.</summary>
    Private Shared Sub Menu(ByVal hour As Double)
        Over(hour)
        Raise(_Form_Graf, "_CMS_Main_Opening", New CancelEventArgs())
    End Sub

    ''' <summary>Answers the next modal window (a dialog of the program or a file dialog) while it is up.</summary>
    Private Shared Sub Answer(ByVal act As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        Dim n As Integer = 0
        AddHandler t.Tick, Sub()
                               n += 1
                               Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If f Is Nothing AndAlso n < 100 Then Return
                               t.Stop()
                               If f IsNot Nothing Then act(f)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>A key pressed in one of the program's small dialogs.</summary>
    Private Shared Sub Key(ByVal f As Form, ByVal k As Keys)
        f.GetType().GetMethod("ProcessDialogKey", Flags).Invoke(f, {k})
    End Sub

    ''' <summary>Types a path into the file dialog's name box and presses Open.</summary>
    Private Shared Sub Choose(ByVal path As String)
        Answer(Sub(f)
                   Dim all As IEnumerable(Of Control) = f.Controls.Cast(Of Control)()
                   all.OfType(Of ComboBox)().First(Function(c) c.Text = _Form_Base._OFD.FileName).Text = path
                   all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
               End Sub)
    End Sub

    Private Shared Sub SetSubType(ByVal item As Integer, ByVal kind As Integer)
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand("Update アイテムマスター Set 補助データタイプ = @k, 補助データ説明 = 'x' Where アイテムNo = @i", con)
            cmd.Parameters.AddWithValue("@k", kind)
            cmd.Parameters.AddWithValue("@i", item)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
        _InzItem()
    End Sub

    <Theory>
    <InlineData("_B_Del_Click")>
    <InlineData("_MI_BlkDel_Click")>
    Public Sub DeleteTheSelectedBlock(ByVal handler As String)
        Setup()
        Add(9, 11, 1, "a") : Add(12, 15, 2, "b")
        _ReadScd()
        Menu(13.5)

        Raise(_Form_Graf, handler)

        Assert.Equal("10 09:00-10 11:00/1/a", Rows())
        Assert.Equal(-1, _SelIdx)
        Assert.Equal(1, _ScdCnt)
    End Sub

    <Fact>
    Public Sub ItemButtonSetsTheSelectedBlocksItem()
        Setup()
        Add(9, 11, 1, "a")
        _ReadScd()
        _ItemSel(0) : _SelIdx = 0
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        GetType(Control).GetMethod("OnMouseDown", Flags).Invoke(_Form_Graf._TglB_03, {e})
        GetType(Control).GetMethod("OnMouseUp", Flags).Invoke(_Form_Graf._TglB_03, {e})

        Assert.Equal("10 09:00-10 11:00/3/a", Rows())
    End Sub

    ' On a day with no blocks the button's item is taken for the next add, with no block to read.
    <Fact>
    Public Sub ItemButtonOnAnEmptyDayPicksTheItemForTheNextAdd()
        Dim dir As String = Setup()
        _DtChg()
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        GetType(Control).GetMethod("OnMouseDown", Flags).Invoke(_Form_Graf._TglB_03, {e})
        GetType(Control).GetMethod("OnMouseUp", Flags).Invoke(_Form_Graf._TglB_03, {e})

        Assert.Equal(3, _SelItemCd)
        Assert.False(File.Exists(Path.Combine(dir, "Err.log")))
    End Sub

    <Fact>
    Public Sub RecentCommentIsOfferedOnTheFirstOpeningAndSetsTheBlocksComment()
        Setup()
        Add(9, 11, 1, "会議") : Add(12, 15, 1, "")
        _ReadScd()
        Menu(13.5)

        Assert.True(_Form_Graf._MI_Base_SelComment.Enabled)
        _Form_Graf._MI_Base_SelComment.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "会議").PerformClick()

        Assert.Equal("10 09:00-10 11:00/1/会議 10 12:00-10 15:00/1/会議", Rows())
    End Sub

    ' The item's sub-data type picks the dialog: 0 comment, 1 yes/no, 2 number, 3 text. Escape
    ' leaves the block as it was.
    <Theory>
    <InlineData(0, "Enter", "コメント", "打合せ")>
    <InlineData(0, "Escape", "コメント", "元")>
    <InlineData(1, "Enter", "アイテム補助データ", "Yes")>
    <InlineData(2, "Enter", "アイテム補助データ", "7")>
    <InlineData(3, "Enter", "アイテム補助データ", "メモ")>
    Public Sub DoubleClickOpensTheDialogOfTheItemsSubDataType(ByVal kind As Integer, ByVal k As String, ByVal col As String, ByVal stored As String)
        Setup()
        SetSubType(2, kind)
        Add(9, 11, 2, "元", "No")
        _ReadScd()
        Over(10)
        Answer(Sub(f)
                   Select Case kind
                       Case 0 : _Form_Cmnt._T_Cmt.Text = "打合せ"
                       Case 1 : _Form_Sub_Bool._ChkB_Sub.Checked = True
                       Case 2 : _Form_Sub_Num._UD_Sub.Value = 7
                       Case 3 : _Form_Sub_Text._TB_Sub.Text = "メモ"
                   End Select
                   Key(f, CType([Enum].Parse(GetType(Keys), k), Keys))
               End Sub)

        Raise(_Form_Graf, "_PB_DoubleClick")

        Assert.Equal("10 09:00-10 11:00/2/" & stored, Rows(col))
    End Sub

    ' The sub-data button opens the same dialog, holding the block's value; Escape keeps it.
    <Theory>
    <InlineData(Keys.Enter, "5")>
    <InlineData(Keys.Escape, "3")>
    Public Sub SubButtonOpensTheSameDialog(ByVal k As Keys, ByVal stored As String)
        Setup()
        SetSubType(4, 2)
        Add(9, 11, 4, "", "3")
        _ReadScd()
        Menu(10)
        Dim shown As Decimal
        Answer(Sub(f)
                   shown = _Form_Sub_Num._UD_Sub.Value
                   _Form_Sub_Num._UD_Sub.Value = 5
                   Key(f, k)
               End Sub)

        Raise(_Form_Graf, "_B_SubData_Click")

        Assert.Equal(3D, shown)
        Assert.Equal("10 09:00-10 11:00/4/" & stored, Rows("アイテム補助データ"))
    End Sub

    ' After clicks on its buttons and digits typed, Esc: the number dialog reopens on the stored
    ' number with the keys in its box.
    <Fact>
    Public Sub NumberDialogReopensOnTheStoredNumberWithTheKeysInItsBox()
        Setup()
        SetSubType(4, 2)
        Add(9, 11, 4, "", "3")
        _ReadScd()
        Menu(10)
        Dim box As Control = _Form_Sub_Num._UD_Sub.Controls(0)
        Dim shown As String = ""
        Dim focused As Boolean
        Answer(Sub(f)
                   For Each b As Button In _Form_Sub_Num._UD_Sub.Controls.OfType(Of Button)()
                       b.Focus()
                       b.PerformClick()
                   Next
                   box.Text = "55"
                   Key(f, Keys.Escape)
               End Sub)
        Raise(_Form_Graf, "_B_SubData_Click")
        Answer(Sub(f)
                   shown = box.Text
                   focused = box.Focused
                   Key(f, Keys.Escape)
               End Sub)
        Raise(_Form_Graf, "_B_SubData_Click")

        Assert.Equal("3", shown)
        Assert.True(focused)
    End Sub

    ' A copied block goes to the same time on the day shown at the paste, with its pictures; a
    ' copied day replaces that day's blocks and memos. The paste is chosen from a menu opened over a
    ' block of the target day.
    <Theory>
    <InlineData("_MI_BlkCopyTo_Click", "11 09:00-11 11:00/1/a 11 16:00-11 17:00/3/c", "0900_001.jpg")>
    <InlineData("_MI_DayCopy_Click", "11 09:00-11 11:00/1/a 11 12:00-11 15:00/2/b", "0900_001.jpg 1200_001.jpg")>
    Public Sub CopyAndPasteOntoAnotherDay(ByVal copy As String, ByVal target As String, ByVal pics As String)
        Dim dir As String = Path.Combine(Setup(), "Photos")
        Directory.CreateDirectory(Path.Combine(dir, "240510"))
        File.WriteAllText(Path.Combine(dir, "240510", "0900_001.jpg"), "")
        File.WriteAllText(Path.Combine(dir, "240510", "1200_001.jpg"), "")
        Add(9, 11, 1, "a") : Add(12, 15, 2, "b")
        _AdMemo("メモ", "", Day, Day)
        _SelDt = Day.AddDays(1)
        Add(16, 17, 3, "c")
        _SelDt = Day
        _ReadScd()
        Menu(10)
        Raise(_Form_Graf, copy)
        _SelDt = Day.AddDays(1)
        _ReadScd()

        Menu(16.5)
        Assert.True(_Form_Graf._MI_Paste.Enabled)
        Raise(_Form_Graf, "_MI_Paste_Click")

        Assert.Equal("10 09:00-10 11:00/1/a 10 12:00-10 15:00/2/b " & target, Rows())
        Assert.Equal(pics, String.Join(" ", Directory.GetFiles(Path.Combine(dir, "240511")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f)))
        _ReadMemo()
        Assert.Equal(If(copy = "_MI_DayCopy_Click", 1, 0), _MemoCnt)
    End Sub

    ' Blocks 9-11, 11-12, 12-15 and 16-18; the menu opens over the hour given.
    <Theory>
    <InlineData("_MI_MrgPrv_Click", 11.5, "10 09:00-10 12:00/2/b 10 12:00-10 15:00/3/c 10 16:00-10 18:00/4/d")>
    <InlineData("_MI_MrgNxt_Click", 11.5, "10 09:00-10 11:00/1/a 10 11:00-10 15:00/2/b 10 16:00-10 18:00/4/d")>
    <InlineData("_MI_Reverse_Click", 17, "10 09:00-10 11:00/1/a 10 11:00-10 12:00/2/b 10 12:00-10 15:00/3/c 10 18:00-11 16:00/4/d")>
    <InlineData("_MI_FillGap_Click", 15.5, "10 09:00-10 11:00/1/a 10 11:00-10 12:00/2/b 10 12:00-10 15:00/3/c 10 15:00-10 16:00/5/ 10 16:00-10 18:00/4/d")>
    <InlineData("_MI_DelAll_Click", 20, "")>
    Public Sub MergeInvertFillAndDeleteAll(ByVal handler As String, ByVal hour As Double, ByVal expected As String)
        Setup()
        Add(9, 11, 1, "a") : Add(11, 12, 2, "b") : Add(12, 15, 3, "c") : Add(16, 18, 4, "d")
        _ReadScd()
        _SelItemCd = 5
        Menu(hour)

        Raise(_Form_Graf, handler)

        Assert.Equal(expected, Rows())
    End Sub

    ' Merging is offered only with a block that touches; filling only over a gap between blocks.
    <Theory>
    <InlineData(10, False, True, False)>
    <InlineData(11.5, True, True, False)>
    <InlineData(13.5, True, False, False)>
    <InlineData(15.5, False, False, True)>
    <InlineData(20, False, False, False)>
    Public Sub MergeAndFillAreOfferedByWhatTouches(ByVal hour As Double, ByVal prv As Boolean, ByVal nxt As Boolean, ByVal fill As Boolean)
        Setup()
        Add(9, 11, 1, "a") : Add(11, 12, 2, "b") : Add(12, 15, 3, "c") : Add(16, 18, 4, "d")
        _ReadScd()
        Menu(hour)
        Assert.Equal({prv, nxt, fill}, {_Form_Graf._MI_MrgPrv.Enabled, _Form_Graf._MI_MrgNxt.Enabled, _Form_Graf._MI_FillGap.Enabled})
    End Sub

    ' Inverting covers the rest of the day: a block within the day ends the next day; one that
    ' crosses midnight comes back inside the day.
    <Theory>
    <InlineData(9, 17, "10 17:00-11 09:00")>
    <InlineData(22, 30, "10 06:00-10 22:00")>
    Public Sub InvertTakesTheTimeOutsideTheBlock(ByVal h1 As Double, ByVal h2 As Double, ByVal expected As String)
        Setup()
        Add(h1, h2, 1, "")
        _ReadScd()
        Menu(h1 + 0.5)
        Raise(_Form_Graf, "_MI_Reverse_Click")
        Assert.Equal(expected & "/1/", Rows())
    End Sub

    <Fact>
    Public Sub BlockSelectedFromTheMenuOrTheList()
        Setup()
        Add(9, 11, 1, "a") : Add(12, 15, 2, "b") : Add(16, 18, 3, "c")
        _AdMemo("買い物", "", Day, Day)
        _ReadMemo()
        _ReadScd()
        Assert.Equal({"09:00", "12:00", "16:00"}, _Form_List._LV_Scd.Items.Cast(Of ListViewItem).Select(Function(i) i.Text.Trim()).ToArray())
        Assert.Equal("買い物", _Form_List._LV_Memo.Items(0).Text)

        Menu(20)
        _Form_Graf._MI_Base_SelBlock.DropDownItems(1).PerformClick()
        Assert.Equal(1, _SelIdx)

        ' Two blocks picked on the dial before the list was first shown; the list then shows the last.
        _ItemSel(0)
        _ItemSel(2)
        Dim shown As IntPtr = _Form_List._LV_Scd.Handle
        ' The pane switch that follows is held off: the test's forms are not embedded in Form_Base.
        _DMCNop = True
        Raise(_Form_List, "_LV_Scd_IndexChanged")
        Assert.Equal(2, _SelIdx)

        ' A memo picked in the list brings the dial up in one-pane mode (the held-off switch clears
        ' _DMCNop on its way out).
        _Rq2Pain = False : _RqGraf1P = False : _RqList1P = True : _DMCNop = True
        GetType(ListView).GetMethod("OnSelectedIndexChanged", Flags, Nothing, {GetType(EventArgs)}, Nothing).Invoke(_Form_List._LV_Memo, {EventArgs.Empty})
        _DMCNop = False
        Assert.True(_RqGraf1P)
        Assert.False(_RqList1P)
    End Sub

    ' The day before reaches the dial's left half, the day after its right half; chase shows both.
    <Theory>
    <InlineData("_TglB_SftPrv", "前 今")>
    <InlineData("_TglB_SftNxt", "今 翌")>
    <InlineData("_TglB_Chase", "前 今 翌")>
    Public Sub MixThePreviousOrNextDayOrChase(ByVal toggle As String, ByVal shown As String)
        Setup(Today)
        Add(-4, -1, 1, "前") : Add(9, 11, 1, "今") : Add(26, 28, 1, "翌")
        _ReadScd()
        Assert.Equal("今", String.Join(" ", _Scd.Select(Function(s) s._Comment)))

        CType(GetType(Form_Graf).GetProperty(toggle, Flags).GetValue(_Form_Graf), CheckBox).Checked = True

        Assert.Equal(shown, String.Join(" ", _Scd.Select(Function(s) s._Comment)))
        TogglesOff()
    End Sub

    <Fact>
    Public Sub ChaseIsRefusedForAnotherDay()
        Setup(Today.AddDays(1))
        _Form_Graf._TglB_Chase.Checked = True
        Assert.False(_Form_Graf._TglB_Chase.Checked)
        Assert.False(_RqChase)
    End Sub

    ' Date, start, end, item and comment; a missing item is 1 and a missing comment "from CSV";
    ' lines starting with ";" or without a date are skipped.
    <Theory>
    <InlineData("2024/05/10,09:30,11:00,3,会議", "10 09:30-10 11:00/3/会議")>
    <InlineData("2024/05/10,13:00,14:00,,", "10 13:00-10 14:00/1/from CSV")>
    <InlineData("2024/05/10,15:00,16:00", "10 15:00-10 16:00/1/from CSV")>
    <InlineData(";2024/05/10,08:00,09:00,1,x", "")>
    <InlineData("日付,開始,終了,アイテム,コメント", "")>
    Public Sub BlocksImportedFromCsv(ByVal line As String, ByVal expected As String)
        Dim csv As String = Path.Combine(Setup(), "data.csv")
        File.WriteAllText(csv, line & vbCrLf, Encoding.GetEncoding(932))
        Choose(csv)

        Raise(_Form_Graf, "_MI_CSV_Click")

        Assert.Equal(expected, Rows())
    End Sub

    <Fact>
    Public Sub MemosImportedFromCsv()
        Dim csv As String = Path.Combine(Setup(), "data2.csv")
        File.WriteAllText(csv, "2024/05/11,買い物" & vbCrLf & "2024/05/12," & vbCrLf & "2024/05/13,電話" & vbCrLf, Encoding.GetEncoding(932))
        Choose(csv)

        Raise(_Form_Graf, "_MI_CSV2_Click")

        Assert.Equal(Day, _SelDt)
        Dim memos As New List(Of String)
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand("Select strftime('%d',開始日),strftime('%d',終了日),メモ From メモデータ Order By 開始日", con)
            con.Open()
            Using r As SQLiteDataReader = cmd.ExecuteReader()
                While r.Read() : memos.Add(r(0).ToString & "-" & r(1).ToString & "/" & r(2).ToString) : End While
            End Using
        End Using
        Assert.Equal({"11-11/買い物", "13-13/電話"}, memos)
    End Sub

    <Fact>
    Public Sub LoggedSqlIsReplayedIntoAnotherDatabase()
        Dim first As String = Setup()
        Dim log As String = Path.Combine(first, "SQL", "SQL_Scd.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(log))
        _RqOutSQL = True
        Add(9, 11, 1, "a") : Add(12, 15, 2, "b")
        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", "it's", 0, Day.AddHours(9), Day.AddHours(11), "", False, False, True, False)
        _DelScd(Day.AddHours(12), Day.AddHours(15))
        _RqOutSQL = False
        Dim done As String = Rows()

        Dim second As String = Fresh()
        Directory.CreateDirectory(Path.Combine(second, "SQL"))
        File.Copy(log, Path.Combine(second, "SQL", "SQL_Scd.txt"))
        Choose(Path.Combine(second, "SQL", "SQL_Scd.txt"))

        Raise(_Form_Graf, "_MI_SQL_Click")

        Assert.Equal("10 09:00-10 11:00/1/it's", done)
        Assert.Equal(done, Rows())
        ' Each replayed line is commented out, so a second replay runs nothing.
        Assert.All(File.ReadAllLines(Path.Combine(second, "SQL", "SQL_Scd.txt"), Encoding.GetEncoding(932)), Sub(l) Assert.StartsWith(";[", l))
    End Sub

    <Fact>
    Public Sub LoggedMemoIsReplayedOnItsDayWithItsNumber()
        Dim first As String = Setup()
        Directory.CreateDirectory(Path.Combine(first, "SQL"))
        _RqOutSQL = True
        _AdMemoNew("買い物", "", Day, Day)
        _AdMemoNew("電話", "", Day, Day)
        _RqOutSQL = False

        Fresh()
        Directory.CreateDirectory(Path.Combine(_MyPath, "SQL"))
        File.Copy(Path.Combine(first, "SQL", "SQL_Memo.txt"), Path.Combine(_MyPath, "SQL", "SQL_Memo.txt"))
        Choose(Path.Combine(_MyPath, "SQL", "SQL_Memo.txt"))
        Raise(_Form_Graf, "_MI_SQL_Click")

        _SelDt = Day
        _ReadMemo()
        Assert.Equal({"1/買い物", "2/電話"}, _Memo.Take(_MemoCnt).Select(Function(m) m._MemoNo & "/" & m._Memo))
    End Sub
End Class
