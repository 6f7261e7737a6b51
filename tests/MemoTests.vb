' Memos and templates: the memo editor, recent memos, quick memos and drops on the item
' buttons, running a memo's file, a memo made a block, and a day saved to, filled from or copied
' like a template. Each runs the program's own handlers and reads the database back.
Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection

Public Class MemoTests

    Private Shared ReadOnly Day As New Date(2024, 5, 10)

    Private Shared Function Memos() As List(Of String)
        Return Rows("Select date(開始日),メモ,データ From メモデータ Order By 開始日,メモNo")
    End Function

    Private Shared Function Blocks() As List(Of String)
        Return Rows("Select strftime('%Y-%m-%d %H:%M',開始日時),strftime('%H:%M',終了日時),アイテムNo,コメント From 予定データ Order By 開始日時")
    End Function

    Private Shared Sub NewDay()
        Fresh()
        _SelDt = Day : _PrvMon = Day.Month
        _RqChase = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        _ShiftedPrv = False : _ShiftedNxt = False : _AutoShift = False
        _AlwDft = False : _RqNoAskTmplt = True : _RqFrcWrt = False : _OvrRdFrcWrt = False
        _InzItem()
        _ChkTmplt()
        _DtChg()
        ' The memo editor is one form for all tests: no data left from an earlier drop.
        _Form_Memo._TB_Data.Text = ""
    End Sub

    ' Calls a private handler with the control that raised the event as sender.
    Private Shared Sub Fire(ByVal handler As String, ByVal sender As Object, ByVal e As EventArgs)
        _Form_Graf.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_Form_Graf, {sender, e})
    End Sub

    ' Answers the modal dialog a handler opens: the timer ticks inside the dialog's message loop.
    Private Shared Function WhenShown(ByVal isIt As Func(Of Form, Boolean), ByVal answer As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Visible AndAlso isIt(f) Then t.Stop() : answer(f) : Return
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function QuickMemo(ByVal text As String, ByVal key As Keys) As Timer
        Return WhenShown(Function(f) f Is _Form_Cmnt,
                         Sub(f)
                             _Form_Cmnt._T_Cmt.Text = text
                             GetType(Form_Cmnt).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {key})
                         End Sub)
    End Function

    Private Shared Function TemplateName(ByVal name As String) As Timer
        Return WhenShown(Function(f) f.Text = "テンプレート名",
                         Sub(f)
                             For Each c As Control In f.Controls
                                 If TypeOf c Is TextBox Then c.Text = name
                             Next
                             f.DialogResult = DialogResult.OK
                         End Sub)
    End Function

    Private Shared Sub Click(ByVal b As RadioButton)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        Fire("_Item_MouseDown", b, e)
        Fire("_Item_MouseUp", b, e)
    End Sub

    Private Shared Function Drop(ByVal url As Boolean, ByVal value As String) As DragEventArgs
        Dim d As New DataObject
        If url Then
            d.SetData("UniformResourceLocator", New MemoryStream(System.Text.Encoding.ASCII.GetBytes(value)))
            d.SetData(DataFormats.Text, value)
        Else
            d.SetData(DataFormats.FileDrop, New String() {value})
        End If
        Return New DragEventArgs(d, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

    ' Two templates: Work (0) and Light (1, the default).
    Private Shared Sub TwoTemplates()
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand(
            "Insert Into テンプレートマスター Values(0,0,'Work'),(1,1,'Light');" &
            "Insert Into 予定テンプレート Values(0,1100,1500,3,0,'',0,0,'','仕事'),(1,900,1000,5,0,'',0,0,'','軽め');" &
            "Insert Into メモテンプレート Values(0,1,'弁当','')", con)
            con.Open() : cmd.ExecuteNonQuery()
        End Using
        _ChkTmplt()
    End Sub

    <Fact>
    Public Sub MemoEditorAddsChangesDeletesAndClears()
        NewDay()
        With _Form_Memo
            ._UD_Start.IntDate = 20240510 : ._UD_End.IntDate = 20240510
            ._TB_Memo.Text = "Lunch" : Raise(_Form_Memo, "_B_Add_Click")
            ._LB_Memo.SelectedIndex = 0
            ._TB_Memo.Text = "Lunch at noon" : Raise(_Form_Memo, "_B_Upd_Click")
            ._TB_Memo.Text = "Dentist" : Raise(_Form_Memo, "_B_Add_Click")
            Assert.Equal({"2024-05-10|Lunch at noon|", "2024-05-10|Dentist|"}, Memos())
            ._LB_Memo.SelectedIndex = 0 : Raise(_Form_Memo, "_B_Del_Click")
            Assert.Equal({"2024-05-10|Dentist|"}, Memos())
            ._TB_Memo.Text = "x" : Raise(_Form_Memo, "_B_Clr_Click")
            Assert.Equal("", ._TB_Memo.Text)
        End With
    End Sub

    ' A file or URL dropped on the memo box fills the memo and its data; an existing title is kept.
    <Theory>
    <InlineData(False, "", "File|/tmp/docs/plan.txt")>
    <InlineData(True, "Site", "Site|https://example.com/")>
    Public Sub DroppedFileOrUrlIsStoredWithTheMemo(ByVal url As Boolean, ByVal title As String, ByVal expected As String)
        NewDay()
        _Form_Memo._UD_Start.IntDate = 20240510 : _Form_Memo._UD_End.IntDate = 20240510
        _Form_Memo._TB_Memo.Text = title : _Form_Memo._TB_Data.Text = ""
        Dim e As DragEventArgs = Drop(url, If(url, "https://example.com/", "/tmp/docs/plan.txt"))

        Raise(_Form_Memo, "_TB_Memo_DragEnter", e)
        Raise(_Form_Memo, "_TB_Memo_DragDrop", e)
        Raise(_Form_Memo, "_B_Add_Click")

        Assert.Equal({"2024-05-10|" & expected}, Memos())
    End Sub

    ' Under Mono a modal form that is only hidden leaves the other windows disabled.
    <Fact>
    Public Sub ClosingTheMemoEditorLeavesTheOtherWindowsUsable()
        NewDay()
        Using owner As New Form, t As Timer = WhenShown(Function(f) f Is _Form_Memo, Sub(f) Raise(f, "_B_Close_Click"))
            owner.Show()
            Raise(_Form_Graf, "_MI_MemoEdit_Click")
            Assert.False(_Form_Memo.Visible)
            Assert.True(owner.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RecentMemoIsAddedOnceToTheSelectedDay()
        NewDay()
        _AdMemo("Call Bob", "", Day.AddDays(-1), Day.AddDays(-1))
        _UsedMemoList()
        Assert.Contains("Call Bob", _UseMemo)

        _Form_Graf._WordClick2(New ToolStripMenuItem("Call Bob"), EventArgs.Empty)
        _Form_Graf._WordClick2(New ToolStripMenuItem("Call Bob"), EventArgs.Empty)

        Assert.Equal({"2024-05-09|Call Bob|", "2024-05-10|Call Bob|"}, Memos())
    End Sub

    ' Enter keeps the quick memo and shows it on the last item button; Escape drops it.
    <Theory>
    <InlineData(Keys.Enter, "2024-05-10|Bob|", "Bob")>
    <InlineData(Keys.Escape, "", "")>
    Public Sub ClickOnAnEmptyItemButtonAddsAQuickMemo(ByVal key As Keys, ByVal expected As String, ByVal button As String)
        NewDay()
        Using t As Timer = QuickMemo("Bob", key)
            Click(_Form_Graf._TglB_11)
        End Using

        Assert.Equal(expected, String.Join(",", Memos()))
        Assert.Equal(button, _Form_Graf._TglB_20.Text)
    End Sub

    ' A dropped file or URL becomes a memo; the next click on an empty button still opens a quick memo.
    <Theory>
    <InlineData(False, "/tmp/docs/plan.txt", "File:plan")>
    <InlineData(True, "https://example.com/", "URL")>
    Public Sub FileOrUrlDroppedOnAnItemButtonBecomesAMemo(ByVal url As Boolean, ByVal value As String, ByVal title As String)
        NewDay()
        Dim e As DragEventArgs = Drop(url, value)
        Fire("_Item_DragEnter", _Form_Graf._TglB_12, e)
        Fire("_Item_DragDrop", _Form_Graf._TglB_12, e)
        Assert.Equal(1, _MemoCnt)
        Using t As Timer = QuickMemo("next", Keys.Enter)
            Click(_Form_Graf._TglB_11)
        End Using

        Assert.Equal({"2024-05-10|" & title & "|" & value, "2024-05-10|next|"}, Memos())
    End Sub

    ' Only an http address or an existing file is started.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub MemoExecRunsTheMemosFile(ByVal exists As Boolean)
        NewDay()
        Dim dir As String = _MyPath
        Dim script As String = Path.Combine(dir, "run.sh")
        If exists Then
            File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ran > """ & dir & "/ran.txt""" & vbLf)
            Process.Start("chmod", "+x """ & script & """").WaitForExit()
        End If
        _AdMemo("Run", script, Day, Day)
        _ReadMemo()
        _Form_Base._Sts.Text = ""
        _Form_Graf.GetType().GetField("_SelMemoIdx", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(_Form_Graf, 0)

        Raise(_Form_Graf, "_MI_MemoExec_Click")

        For i As Integer = 1 To 50
            If File.Exists(Path.Combine(dir, "ran.txt")) OrElse Not exists Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(exists, File.Exists(Path.Combine(dir, "ran.txt")))
        Assert.Equal(If(exists, "ファイルを実行しました", ""), _Form_Base._Sts.Text)
    End Sub

    <Fact>
    Public Sub MemoButtonThenAddMakesABlockAndRemovesTheMemo()
        NewDay()
        _AdMemo("A", "", Day, Day)
        _AdMemo("Meeting", "", Day, Day)
        _DtChg()
        Click(_Form_Graf._TglB_19)
        Assert.Equal("Meeting", _Form_Graf._TB_Comment.Text)
        _Form_Graf._UD_StartTime.IntTime = 100000
        _Form_Graf._UD_EndTime.IntTime = 110000

        Raise(_Form_Graf, "_B_Add_Click")

        Assert.Equal({"2024-05-10 10:00|11:00|1|Meeting"}, Blocks())
        Assert.Equal({"2024-05-10|A|"}, Memos())
        Assert.Equal({"A", ""}, {_Form_Graf._TglB_20.Text, _Form_Graf._TglB_19.Text})
        ' A text that no memo holds deletes none.
        _DelMemo("Meeting")
        Assert.Equal({"2024-05-10|A|"}, Memos())
    End Sub

    ' The first template saved becomes the default; the day's blocks keep their HHmm times.
    <Fact>
    Public Sub DaySavedAsTemplateFirstOneDefault()
        NewDay()
        _AdScdNew(Day.AddHours(9), Day.AddHours(10.5), 2, 0, 0, "", "", "会議", 0, "")
        _AdMemo("弁当", "", Day, Day)
        _ReadScd()
        For Each name As String In {"Work", "Light"}
            Using t As Timer = TemplateName(name)
                Raise(_Form_Graf, "_MI_RegTmplt_Click")
            End Using
        Next

        Assert.Equal({"0|1|Work", "1|0|Light"}, Rows("Select テンプレートNo,省略時+0,テンプレート名 From テンプレートマスター Order By 1"))
        Assert.Equal({"0|900|1030|2|会議", "1|900|1030|2|会議"}, Rows("Select テンプレートNo,開始時刻,終了時刻,アイテムNo,コメント From 予定テンプレート Order By 1"))
        Assert.Equal({"0|弁当", "1|弁当"}, Rows("Select テンプレートNo,メモ From メモテンプレート Order By 1"))
    End Sub

    <Fact>
    Public Sub TemplateOverwritesTheDay()
        NewDay()
        TwoTemplates()
        _AdScdNew(Day.AddHours(13), Day.AddHours(14), 1, 0, 0, "", "", "old", 0, "")
        _AdMemo("old memo", "", Day, Day)

        _Form_Graf._TmpltClick(New ToolStripMenuItem With {.Name = "_MI_CpyTmplt_00"}, EventArgs.Empty)

        Assert.Equal({"2024-05-10 11:00|15:00|3|仕事"}, Blocks())
        Assert.Equal({"2024-05-10|弁当|"}, Memos())
    End Sub

    ' An empty day asks which template to copy (entry 0 copies none), or with Force Write takes the
    ' default template; with No Ask it stays empty. Other windows stay usable after the prompt.
    <Theory>
    <InlineData(False, False, 2, "2024-05-10 09:00|10:00|5|軽め")>
    <InlineData(False, False, 0, "")>
    <InlineData(True, True, -1, "2024-05-10 09:00|10:00|5|軽め")>
    <InlineData(True, False, -1, "")>
    Public Sub EmptyDayTakesTheChosenOrDefaultTemplate(ByVal noAsk As Boolean, ByVal frcWrt As Boolean, ByVal pick As Integer, ByVal expected As String)
        NewDay()
        TwoTemplates()
        _RqNoAskTmplt = noAsk : _RqFrcWrt = frcWrt
        Try
            Using owner As New Form, t As Timer = WhenShown(Function(f) f Is _Form_Tmplt, Sub(f) _Form_Tmplt._LB.SelectedIndex = pick)
                owner.Show()
                _ReadScd()
                Assert.True(owner.Enabled)
            End Using
        Finally
            _RqNoAskTmplt = True : _RqFrcWrt = False : _AlwDft = False
        End Try

        Assert.Equal(expected, String.Join(",", Blocks()))
    End Sub

    <Fact>
    Public Sub PreviousDayReplacesTheDay()
        NewDay()
        _AdScdNew(Day.AddHours(-15), Day.AddHours(-14), 4, 0, 0, "", "", "昨日", 0, "")
        _AdMemo("昨日メモ", "", Day.AddDays(-1), Day.AddDays(-1))
        _AdScdNew(Day.AddHours(13), Day.AddHours(14), 1, 0, 0, "", "", "old", 0, "")
        _AdMemo("old memo", "", Day, Day)

        Raise(_Form_Graf, "_MI_CopyFrmPrvD_Click")

        Assert.Equal({"2024-05-09 09:00|10:00|4|昨日", "2024-05-10 09:00|10:00|4|昨日"}, Blocks())
        Assert.Equal({"2024-05-09|昨日メモ|", "2024-05-10|昨日メモ|"}, Memos())
    End Sub

    ' A memo shows on the days of its range, the last one included, and not after it.
    <Theory>
    <InlineData(4, "[出張]")>
    <InlineData(5, "")>
    Public Sub MemoShowsOnTheDaysOfItsRange(ByVal offset As Integer, ByVal expected As String)
        NewDay()
        _AdMemo("出張", "", Day, Day.AddDays(4))
        _SelDt = Day.AddDays(offset)

        _ReadMemo()

        Assert.Equal(expected, _GetMemo())
        Assert.Equal(If(expected = "", 0, 1), _MemoCnt)
    End Sub
End Class
