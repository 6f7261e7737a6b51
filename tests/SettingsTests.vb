' The settings pane (Form_Opt): database folder, pane layout, wallpaper, dial options, template
' policy and template masters/blocks/memos, default memos, holidays, special days, the Readme search
' and the reload of all. Each runs the pane's own handlers and reads the result back.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text

Public Class SettingsTests

    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)

    Private Shared Sub Exec(ByVal sql As String)
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Answers the modal dialogs the handler opens (folder browser, message box, input box) with OK,
    ' as the user would, leaving what they hold as it is.
    Private Shared Function AnswerOk() As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then f.DialogResult = DialogResult.OK : Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' Pixels of one colour on the dial as last drawn (every other row and column).
    Private Shared Function Dots(ByVal c As Color) As Integer
        Dim n As Integer = 0
        Dim bmp As Bitmap = CType(_Form_Graf._PB.BackgroundImage, Bitmap)
        For x As Integer = 0 To bmp.Width - 1 Step 2
            For y As Integer = 0 To bmp.Height - 1 Step 2
                If bmp.GetPixel(x, y).ToArgb = c.ToArgb Then n += 1
            Next
        Next
        Return n
    End Function

    ' A day with two blocks and a memo, and the item grid loaded, as the start leaves it.
    Private Shared Function Day() As String
        Dim dir As String = Fresh()
        _ReadIni()
        _SelDt = New Date(2026, 12, 15)
        _PrvMon = 12
        _RqChase = False : _AutoShift = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        Exec("Insert Into 予定データ (開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント) Values" &
             "('2026-12-15 09:00:00','2026-12-15 10:30:00',1,0,'',0,0,'','朝会'),('2026-12-15 13:00:00','2026-12-15 15:00:00',3,0,'',0,0,'','作業')")
        Exec("Insert Into メモデータ (開始日,終了日,メモNo,メモ,データ) Values('2026-12-15 00:00:00','2026-12-15 00:00:00',1,'買い物','')")
        _InzItem()
        _ChkTmplt()
        Return dir
    End Function

    ' The folder chosen becomes the database place; the newest file in it wins, an unnumbered
    ' file is renamed to the version 5 name, and a folder without one leaves version 0.
    <Theory>
    <InlineData("OzScheduler7.sqlite", 7, "OzScheduler7.sqlite")>
    <InlineData("OzScheduler.sqlite", 5, "OzScheduler5.sqlite")>
    <InlineData("", 0, "")>
    Public Sub ChosenDbFolderSwitchesTheConnection(ByVal file As String, ByVal ver As Integer, ByVal after As String)
        Dim other As String = Path.Combine(Fresh(), "other")
        Directory.CreateDirectory(other)
        If file <> "" Then IO.File.Copy(Path.Combine(_MyPath, "OzScheduler7.sqlite"), Path.Combine(other, file))
        _Form_Opt._TB_DBPlace.Text = other
        Using AnswerOk()
            Raise(_Form_Opt, "_B_DBPlace_Click")
        End Using
        Assert.Equal(other, _DBPlace)
        Assert.Equal(ver, _DBVer)
        Assert.Contains("Data Source=" & other & "\OzScheduler" & ver & ".sqlite;", _DBStr)
        Assert.Equal("DB Ver = " & ver, _Form_Opt._L_DBVer.Text)
        If after <> "" Then Assert.Equal({after}, Directory.GetFiles(other).Select(Function(f) Path.GetFileName(f)).ToArray())
    End Sub

    ' The views picked in the pane are written at exit and shown at the next start.
    <Fact>
    Public Sub PaneLayoutIsWrittenAtExitAndReadAtStart()
        Fresh()
        _Form_Opt._RB_2P.Checked = True
        _Form_Opt._RB_Opt2P.Checked = True
        _Form_Opt._RB_List2P.Checked = True
        _WrtIni()
        _ReadIni()
        Assert.True(_Rq2Pain)
        Assert.True(_RqOpt2P And _RqList2P)
        Assert.False(_RqGraf2P Or _RqCal2P)
        Assert.True(_Form_Base._TgrB_Opt.Checked And _Form_Base._TgrB_List.Checked)
        Assert.False(_Form_Base._TgrB_Graf.Checked Or _Form_Base._TgrB_Cal.Checked)
    End Sub

    ' The start keeps the wallpaper in force (read from the registry where user32 is missing);
    ' ticking WallPaper draws the day into Kabegami.bmp and sets it with style 6, tile 0, and unticking
    ' puts the old values back. The user32 call itself is missing under Mono and is only logged.
    <Fact>
    Public Sub WallpaperIsMadeFromTheDayAndTheOldOneRestored()
        Dim dir As String = Day()
        Dim ini As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OzScheduler.txt")
        File.WriteAllText(ini, "DB Place=" & dir & vbCrLf, Sjis)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
        key.SetValue("Wallpaper", ini) : key.SetValue("WallpaperStyle", "2") : key.SetValue("TileWallpaper", "1")
        Try
            _Start()
            _Form_Opt._ChkB_WallPaper.Checked = False
            _Form_Opt._ChkB_WallPaper.Checked = True
            Assert.True(_Form_Opt._ChkB_WithCal.Enabled)
            Assert.Equal(800, Image.FromFile(Path.Combine(_MyPath, "Kabegami.bmp")).Width)
            Dim styleTile = Function() {"WallpaperStyle", "TileWallpaper"}.Select(Function(n) Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop").GetValue(n)).ToArray()
            Assert.Equal({"6", "0"}, styleTile())
            _Form_Opt._ChkB_WallPaper.Checked = False
            Assert.Equal({"2", "1"}, styleTile())
        Finally
            File.Delete(ini)
            File.Delete(Path.Combine(_MyPath, "Kabegami.bmp"))
            key.DeleteValue("Wallpaper")
        End Try
    End Sub

    ' An item's icon (Icon\NN.png) is drawn on its block once "use icons" is ticked.
    <Fact>
    Public Sub IconsTickedAreDrawnOnTheDial()
        Dim dir As String = Day()
        Dim mark As Color = Color.FromArgb(255, 10, 200, 30)
        Directory.CreateDirectory(Path.Combine(dir, "Icon"))
        Using b As New Bitmap(20, 20)
            Using g As Graphics = Graphics.FromImage(b) : g.Clear(mark) : End Using
            b.Save(Path.Combine(dir, "Icon", "01.png"), Imaging.ImageFormat.Png)
        End Using
        _InzItem()
        _ReadScd()
        _Form_Opt._ChkB_ItemIcon.Checked = True
        _Form_Opt._ChkB_ItemIcon.Checked = False
        Assert.Equal(0, Dots(mark))
        _Form_Opt._ChkB_ItemIcon.Checked = True
        Assert.True(Dots(mark) > 50)
        _Form_Opt._ChkB_ItemIcon.Checked = False
    End Sub

    ' The chase split, set on leaving its box, moves the chase window (now - split .. +12h).
    <Fact>
    Public Sub ChaseSplitMovesTheChaseWindow()
        Fresh()
        _ReadIni()
        _InzItem()
        _RqChase = True
        _AdScdNew(Now.AddHours(-5), Now.AddHours(-4), 2, 0, 0, "", "", "早い", 0, "")
        _Form_Opt._UD_ChsTime.Value = 6
        Raise(_Form_Opt, "_UD_ChsTime_Leave")
        Assert.True(Dots(Color.LightGreen) > 50)
        _Form_Opt._UD_ChsTime.Value = 2
        Raise(_Form_Opt, "_UD_ChsTime_Leave")
        Assert.Equal(2, _ChaseSplit)
        Assert.Equal(0, Dots(Color.LightGreen))
        _RqChase = False
    End Sub

    ' The adjust mode truncates a time picked on the dial (here 4 degrees = 00:16).
    <Theory>
    <InlineData("_RB_E10", 10, 10)>
    <InlineData("_RB_None", 0, 16)>
    Public Sub AdjustModeTruncatesDialTimes(ByVal rb As String, ByVal align As Integer, ByVal hhmm As Integer)
        Fresh()
        _ReadIni()
        _Form_Opt._RB_E5.Checked = True
        CType(_Form_Opt.Controls.Find(rb, True)(0), RadioButton).Checked = True
        Assert.Equal(align, _AlignTime)
        Assert.Equal(hhmm, _Pnt2IntTimeS(_Gx + _R + 7, _GY + _R - 100))
    End Sub

    ' Auto shift mixes the previous/next day in the first/last _MixTime hours of today.
    <Theory>
    <InlineData(True, 24, True)>
    <InlineData(True, 0, False)>
    <InlineData(False, 24, False)>
    Public Sub AutoShiftMarksTheShiftedSides(ByVal tick As Boolean, ByVal mix As Integer, ByVal shifted As Boolean)
        Fresh()
        _SelDt = Today
        _FrcShiftPrv = False : _FrcShiftNxt = False
        _MixTime = mix
        _Form_Opt._ChkB_AutoShift.Checked = Not tick
        _Form_Opt._ChkB_AutoShift.Checked = tick
        Assert.Equal(tick, _AutoShift)
        Assert.Equal(tick, _Form_Opt._UD_MixTime.Enabled)
        Assert.Equal(shifted, _ShiftedPrv And _ShiftedNxt)
        _Form_Opt._ChkB_AutoShift.Checked = False
    End Sub

    ' An empty day of the month takes the default template when "force" is ticked and stays
    ' empty with "no ask" (unticked, Form_Tmplt asks).
    <Theory>
    <InlineData(True, "09:00 朝会")>
    <InlineData(False, "")>
    Public Sub TemplatePolicyOnAnEmptyDay(ByVal force As Boolean, ByVal got As String)
        Day()
        Exec("Insert Into テンプレートマスター Values(0,1,'T1')")
        Exec("Insert Into 予定テンプレート Values(0,900,1030,1,0,'',0,0,'','朝会')")
        _ChkTmplt()
        _Form_Opt._ChkB_FrcDft.Checked = force : Raise(_Form_Opt, "_ChkB_FrcDft_Changed")
        _Form_Opt._ChkB_NoAsk.Checked = True : Raise(_Form_Opt, "_ChkB_NoAsk_Changed")
        _SelDt = New Date(2026, 12, 16)
        _ReadScd()
        Assert.Equal(If(got = "", {}, {got}), Rows("Select strftime('%H:%M',開始日時) || ' ' || コメント From 予定データ Where 開始日時 Like '2026-12-16%'").ToArray())
        _Form_Opt._ChkB_FrcDft.Checked = False
    End Sub

    ' Masters are added from the day (the first one is the default), renamed and made the
    ' default (the others lose it), and deleted with their blocks and memos.
    <Fact>
    Public Sub TemplateMastersAddUpdateDelete()
        Day()
        Using AnswerOk()
            Raise(_Form_Opt, "_B_Add_TMst_Click")
            Raise(_Form_Opt, "_B_Add_TMst_Click")
        End Using
        Assert.Equal({"0|True|テンプレート1", "1|False|テンプレート2"}, Rows("Select * From テンプレートマスター"))
        Assert.Equal({"0|900|1030|朝会", "0|1300|1500|作業", "1|900|1030|朝会", "1|1300|1500|作業"}, Rows("Select テンプレートNo,開始時刻,終了時刻,コメント From 予定テンプレート"))
        Assert.Equal({"0|買い物", "1|買い物"}, Rows("Select テンプレートNo,メモ From メモテンプレート"))

        _Form_Opt._CbBx_TMst.SelectedIndex = 1
        _Form_Opt._TB_Name_TMst.Text = "平日"
        _Form_Opt._ChkB_Dft_TMst.Checked = True
        Raise(_Form_Opt, "_B_Upd_TMst_Click")
        Assert.Equal({"0|False|テンプレート1", "1|True|平日"}, Rows("Select * From テンプレートマスター"))
        Assert.Equal("002 平日", _Form_Opt._CbBx_TMst.Text)

        _Form_Opt._CbBx_TMst.SelectedIndex = 0
        Raise(_Form_Opt, "_B_Del_TMst_Click")
        Assert.Equal({"1|True|平日"}, Rows("Select * From テンプレートマスター"))
        Assert.Equal({"1", "1"}, Rows("Select テンプレートNo From 予定テンプレート"))
        Assert.Equal({"1"}, Rows("Select テンプレートNo From メモテンプレート"))
    End Sub

    ' A template's blocks are added, changed (a new start time moves the row) and deleted.
    <Fact>
    Public Sub TemplateBlocksAddUpdateDelete()
        Day()
        Exec("Insert Into テンプレートマスター Values(0,1,'T1')")
        Exec("Insert Into 予定テンプレート Values(0,1300,1500,3,0,'',0,0,'','作業')")
        _ChkTmplt()
        With _Form_Opt
            ._CbBx_TMst.SelectedIndex = 0
            ._UD_StartTime_STmp.IntTime = 90000 : ._UD_EndTime_STmp.IntTime = 103000
            ._CbBx_Item_STmp.SelectedIndex = 1 : ._TB_Comment_STmp.Text = "朝会"
            Raise(_Form_Opt, "_B_Add_STmp_Click")
            Assert.Equal({"900|1030|2|朝会", "1300|1500|3|作業"}, Rows("Select 開始時刻,終了時刻,アイテムNo,コメント From 予定テンプレート Order By 開始時刻"))

            Assert.NotEqual(IntPtr.Zero, ._LV_STmp.Handle)   ' a selection counts once the list has its window
            ._LV_STmp.Items(1).Selected = True : Raise(_Form_Opt, "_LV_STmp_Changed")
            Assert.Equal("作業", ._TB_Comment_STmp.Text)
            ' Deselected, the buttons go back to adding.
            ._LV_STmp.Items(1).Selected = False : Raise(_Form_Opt, "_LV_STmp_Changed")
            Assert.Equal({True, False, False}, {._B_Add_STmp.Enabled, ._B_Upd_STmp.Enabled, ._B_Del_STmp.Enabled})
            ._LV_STmp.Items(1).Selected = True : Raise(_Form_Opt, "_LV_STmp_Changed")
            ._UD_StartTime_STmp.IntTime = 140000 : ._UD_EndTime_STmp.IntTime = 160000
            Raise(_Form_Opt, "_B_Upd_STmp_Click")
            Assert.Equal({"900|1030|2|朝会", "1400|1600|3|作業"}, Rows("Select 開始時刻,終了時刻,アイテムNo,コメント From 予定テンプレート Order By 開始時刻"))
            Assert.Equal("1400", ._LV_STmp.Items(1).Text)

            ._LV_STmp.Items(0).Selected = True
            Raise(_Form_Opt, "_B_Del_STmp_Click")
            Assert.Equal({"1400|1600|3|作業"}, Rows("Select 開始時刻,終了時刻,アイテムNo,コメント From 予定テンプレート"))
        End With
    End Sub

    ' Version 5 keeps a template block's action data in TemplateSA: an action first chosen in an
    ' edit is stored with its data.
    <Fact>
    Public Sub Version5TemplateBlockTakesAnActionChosenInAnEdit()
        Day()
        _DBVer = 5
        _DBStr = "Version=3;Data Source=" & _MyPath & "\OzScheduler5.sqlite;New=True;Compress=True;"
        Exec("Create Table Template (TemplateID DATE,TemplateDefault BOOLEAN,TemplateName TEXT);" &
             "Create Table TemplateData (YMD DATE,Time1 INTEGER,Time2 INTEGER,Itemcd INTEGER,BeginScd INTEGER,EndScd INTEGER,Remark TEXT);" &
             "Create Table TemplateSA (YMD DATE,Time1 INTEGER,Begin_End INTEGER,ActData TEXT);" &
             "Create Table TemplateData2 (YMD DATE,Remark TEXT);" &
             "Insert Into Template Values('2000-01-01 00:00:00',1,'T1')")
        _ChkTmplt()
        Raise(_Form_Opt, "Me_Load")   ' fills the action lists
        With _Form_Opt
            ._CbBx_TMst.SelectedIndex = 0
            ._UD_StartTime_STmp.IntTime = 90000 : ._UD_EndTime_STmp.IntTime = 103000
            Raise(_Form_Opt, "_B_Add_STmp_Click")
            Assert.NotEqual(IntPtr.Zero, ._LV_STmp.Handle)
            ._LV_STmp.Items(0).Selected = True : Raise(_Form_Opt, "_LV_STmp_Changed")
            ._CbBx_BgnAct_STmp.SelectedValue = CInt(_ActL.ファイル実行) : ._TB_BgnData_STmp.Text = "C:\a.exe"
            Raise(_Form_Opt, "_B_Upd_STmp_Click")
            Assert.Equal({"900|2"}, Rows("Select Time1,BeginScd From TemplateData"))
            Assert.Equal({"900|1|C:\a.exe"}, Rows("Select Time1,Begin_End,ActData From TemplateSA"))
            Assert.Equal("C:\a.exe", ._LV_STmp.Items(0).SubItems(2).Text)
        End With
    End Sub

    ' Template memos get the next number, so changing or deleting one leaves the others.
    <Fact>
    Public Sub TemplateMemosAddUpdateDelete()
        Day()
        Exec("Insert Into テンプレートマスター Values(0,1,'T1')")
        _ChkTmplt()
        With _Form_Opt
            ._CbBx_TMst.SelectedIndex = 0
            For Each m As String In {"m1", "m2", "m3"}
                ._TB_Memo_MTmp.Text = m
                Raise(_Form_Opt, "_B_Add_MTmp_Click")
            Next
            Assert.Equal({"1|m1", "2|m2", "3|m3"}, Rows("Select メモNo,メモ From メモテンプレート"))
            Assert.NotEqual(IntPtr.Zero, ._LV_MTmp.Handle)
            ._LV_MTmp.Items(1).Selected = True : Raise(_Form_Opt, "_LV_MTmp_Changed")
            ._TB_Memo_MTmp.Text = "m2x"
            Raise(_Form_Opt, "_B_Upd_MTmp_Click")
            ._LV_MTmp.Items(2).Selected = True
            Raise(_Form_Opt, "_B_Del_MTmp_Click")
            Assert.Equal({"1|m1", "2|m2x"}, Rows("Select メモNo,メモ From メモテンプレート"))
        End With
    End Sub

    ' The default memo list is saved to DefaultMemo.txt; the start takes the file into the
    ' table (_Write_DftMemo) and later starts read it back from there.
    <Fact>
    Public Sub DefaultMemosSavedAndReadBack()
        Fresh()
        _Form_Opt._TB_DftMemo.Text = "朝の体操" & vbCrLf & vbCrLf & " 買い物 "
        Raise(_Form_Opt, "_B_Upd_DftMemo_Click")
        Assert.Equal({"朝の体操", "", " 買い物 "}, IO.File.ReadAllLines(Path.Combine(_MyPath, "DefaultMemo.txt"), Sjis))
        _Write_DftMemo()
        Assert.Equal({"朝の体操", "買い物"}, Rows("Select メモ From デフォルトメモ Order By ID"))
        _Form_Opt._TB_DftMemo.Text = ""
        _Make_DftMemo()
        Assert.Equal("朝の体操" & vbCrLf & "買い物" & vbCrLf, _Form_Opt._TB_DftMemo.Text)
    End Sub

    ' The start (its settings naming database version 7) takes a saved list into the table of the
    ' database it finds. The program's folder is the one the file is read from.
    <Fact>
    Public Sub TheStartTakesTheSavedListIntoTheDatabase()
        Dim dir As String = Fresh()
        _MyPath = Application.StartupPath
        _DBStr = ""
        Dim ini As String = Path.Combine(_MyPath, "OzScheduler.txt")
        File.WriteAllText(ini, "DB Place=" & dir & vbCrLf & "DB Version=7" & vbCrLf, Sjis)
        File.WriteAllText(Path.Combine(_MyPath, "DefaultMemo.txt"), "朝の体操" & vbCrLf & "買い物" & vbCrLf, Sjis)
        Directory.CreateDirectory(Path.Combine(_MyPath, "BackUp"))
        Try
            _ReadIni()
            Assert.Equal({"朝の体操", "買い物"}, Rows("Select メモ From デフォルトメモ Order By ID"))
            Assert.Equal("朝の体操" & vbCrLf & "買い物" & vbCrLf, _Form_Opt._TB_DftMemo.Text)
        Finally
            File.Delete(ini)
            Directory.Delete(Path.Combine(_MyPath, "BackUp"), True)
        End Try
    End Sub

    ' Mono's TextBox ends its lines with LF alone: each line is still a recent memo of its own.
    <Fact>
    Public Sub EachLineOfTheListIsARecentMemo()
        Fresh()
        _Form_Opt._TB_DftMemo.Text = "朝の体操" & vbLf & "買い物"
        _UsedMemoList()
        Assert.Equal({"朝の体操", "買い物"}, _UseMemo.Take(2))
    End Sub

    ' Holidays typed in the box go to 休日マスター; "next year" copies this year's lines; a
    ' year in the year box shows and replaces only that year.
    <Fact>
    Public Sub HolidaysEnteredSavedAndFilteredByYear()
        Fresh()
        Dim y As Integer = Today.Year
        With _Form_Opt
            ._TB_Holiday_Year.Text = "0"
            ._TB_HoliD.Text = y & "/12/29 年末" & vbCrLf & y & "/01/01 元日"
            Raise(_Form_Opt, "_B_Upd_HoliD_Click")
            Assert.Equal({y & "-01-01|元日", y & "-12-29|年末"}, Rows("Select strftime('%Y-%m-%d',日付),名称 From 休日マスター Order By 日付"))
            Assert.Contains(CInt(y & "1229"), _HolidayList)
            Assert.Equal(y & "/01/01 元日" & vbCrLf & y & "/12/29 年末" & vbCrLf, ._TB_HoliD.Text)

            Raise(_Form_Opt, "_B_Mak_NextY_Click")
            Raise(_Form_Opt, "_B_Upd_HoliD_Click")
            Assert.Equal(4, Rows("Select * From 休日マスター").Count)

            ._TB_Holiday_Year.Text = (y + 1).ToString
            Raise(_Form_Opt, "_TB_Holiday_Year_Leave")
            Assert.Equal((y + 1) & "/01/01 元日" & vbCrLf & (y + 1) & "/12/29 年末" & vbCrLf, ._TB_HoliD.Text)
            ._TB_HoliD.Text = (y + 1) & "/05/05 こどもの日"
            Raise(_Form_Opt, "_B_Upd_HoliD_Click")
            Assert.Equal({y & "-01-01", y & "-12-29", (y + 1) & "-05-05"}, Rows("Select strftime('%Y-%m-%d',日付) From 休日マスター Order By 日付"))
            ' A date without its zeros is left out, as the list read leaves it, and a day of
            ' another year already stored is not stored twice.
            ._TB_HoliD.Text = (y + 1) & "/5/3 憲法記念日" & vbCrLf & y & "/01/01 元日" & vbCrLf & (y + 1) & "/05/05 こどもの日"
            Raise(_Form_Opt, "_B_Upd_HoliD_Click")
            Assert.Equal({y & "-01-01", y & "-12-29", (y + 1) & "-05-05"}, Rows("Select strftime('%Y-%m-%d',日付) From 休日マスター Order By 日付"))
            ._TB_Holiday_Year.Text = "0"
        End With
    End Sub

    ' Special days (MM/dd name|reading) go to 記念日マスター and come back in date order.
    <Fact>
    Public Sub SpecialDaysSavedAndReadBack()
        Fresh()
        _Form_Opt._TB_SplD.Text = "12/24 聖夜|せいや" & vbCrLf & vbCrLf & "01/15 誕生日"
        Raise(_Form_Opt, "_B_Upd_SplD_Click")
        Assert.Equal({"115|誕生日|", "1224|聖夜|せいや"}, Rows("Select * From 記念日マスター Order By 日付"))
        Assert.Equal({115, 1224}, _SpecialDayList.ToArray())
        Assert.Equal("01/15 誕生日" & vbCrLf & "12/24 聖夜|せいや" & vbCrLf, _Form_Opt._TB_SplD.Text)
        ' A date without its zeros, and a full-width space before the name, are taken as well.
        _Form_Opt._TB_SplD.Text = "1/1 元日" & vbCrLf & "02/03　節分"
        Raise(_Form_Opt, "_B_Upd_SplD_Click")
        Assert.Equal({101, 203}, _SpecialDayList.ToArray())
    End Sub

    ' The Readme is read at the start; a search word marks every hit, then ▼/▲ step through
    ' them (the WM_SETREDRAW SendMessage lands on Mono's no-op stand-in). In the pane the search
    ' presses ▼ itself; off screen PerformClick does nothing, so the test presses it.
    <Fact>
    Public Sub ReadmeSearchStepsThroughHits()
        Fresh()
        IO.File.WriteAllText(Path.Combine(_MyPath, "Readme.txt"), "OzScheduler 説明" & vbCrLf & "  使い方 Oz" & vbCrLf & "最後 Oz" & vbCrLf, Sjis)
        _ReadIni()
        Dim text As String = _Form_Opt._RTB_ReadMe.Text
        Assert.StartsWith("OzScheduler 説明" & vbCrLf & "使い方 Oz", text)
        Dim hits = {0, text.IndexOf("Oz", 1), text.LastIndexOf("Oz")}
        _Form_Opt._TB_Serch.Text = "Oz"
        _Form_Opt._RTB_ReadMe.Select(hits(2), 2)
        Assert.Equal(Color.Blue.ToArgb, _Form_Opt._RTB_ReadMe.SelectionColor.ToArgb)
        Raise(_Form_Opt, "_B_Serch_Nxt_Click")
        Assert.Equal(hits(0), _Form_Opt._RTB_ReadMe.SelectionStart)
        Raise(_Form_Opt, "_B_Serch_Nxt_Click")
        Assert.Equal(hits(1), _Form_Opt._RTB_ReadMe.SelectionStart)
        Raise(_Form_Opt, "_B_Serch_Nxt_Click")
        Assert.Equal(hits(2), _Form_Opt._RTB_ReadMe.SelectionStart)
        Raise(_Form_Opt, "_B_Serch_Prev_Click")
        Assert.Equal(hits(1), _Form_Opt._RTB_ReadMe.SelectionStart)
        _Form_Opt._TB_Serch.Text = ""
    End Sub

    ' A double-click on the DB version label reloads everything; it toggles 7 -> 5 -> 7.
    <Fact>
    Public Sub DbVersionDoubleClickReloadsAll()
        Day()
        Exec("Update アイテムマスター Set アイテム名 = '外から' Where アイテムNo = 2")
        Exec("Insert Into 休日マスター Values('2026-12-29 00:00:00','年末')")
        Dim dbl = Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(_Form_Opt._L_DBVer, {EventArgs.Empty})
        dbl()
        Assert.Equal(5, _DBVer)
        Assert.Equal("DB Ver = 5", _Form_Opt._L_DBVer.Text)
        dbl()
        Assert.Equal(7, _DBVer)
        Assert.Equal("外から", _Item(1)._ItemName)
        Assert.Contains(20261229, _HolidayList)
        Assert.Equal(2, _ScdCnt)
    End Sub
End Class
