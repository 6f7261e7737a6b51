' Main window of a scheduler that handles window and tray state, display-mode buttons, picture
' preview and picture selection, and a once-per-second check that runs tasks and schedule entries
' at their minute. Load sets _FmEnv last, and the timer handler ignores ticks until it is set.
' Each schedule entry's start action runs at its start minute, and its end action is stored in
' flags and _RsvTime until its end minute. Tasks are matched against the clock separately and
' marked done so that they fire once a day. Closing stops playback, releases the waitable timer,
' restores the wallpaper, saves settings and then ends the process.
Imports Microsoft.Win32
Imports WMPLib

Public Class Form_Base
    ''' <summary>
    ''' Last handled time as HHmmss (13:05:42 gives 130542); a tick with the same value returns at
    ''' once, so the handler's work runs at most once per second.
    ''' </summary>
    Private _PrvTime6 As Integer
    Private _PrvMin As Integer
    Private _PrvTime4 As Integer        ' 動作タイマーは2回以上処理しない
    ''' <summary>
    ''' End minute (HHmm) of the schedule entry that last started, at which its queued end action
    ''' runs; -1 after it fires and after the midnight reset.
    ''' </summary>
    Private _RsvTime As Integer

    ''' <summary>
    ''' Program passed to _ExcPgm when the queued end action of type 2 fires.
    ''' </summary>
    Private _RqPgm As String
    ''' <summary>
    ''' Set only at the end of Load; the operation timer does nothing until then, and an exception
    ''' earlier in Load leaves it False.
    ''' </summary>
    Private _FmEnv As Boolean
    ''' <summary>
    ''' End-action flags set when a schedule entry starts and consumed, at most one per reservation,
    ''' when the minute reaches _RsvTime.
    ''' </summary>
    Private _RqExec As Boolean
    Private _RqOTRebt As Boolean
    Private _RqOTShtDwn As Boolean
    ''' <summary>
    ''' Re-entry guard for the display-mode buttons; while it is True their CheckedChanged handler
    ''' returns immediately.
    ''' </summary>
    Private _BtnHold As Boolean
    Private _RqSleep1 As Boolean
    Private _RqSleep2 As Boolean
    Private _ImgList As List(Of String) = New List(Of String)  ' 直下の画像の名前リスト
    ''' <summary>
    ''' Files currently selected in the picture list; these are what the OK button drops.
    ''' </summary>
    Private _SelImgList As List(Of String) = New List(Of String)

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Subscribes to system power-mode changes so that the waitable timer can be re-armed after
        ' resume.
        AddHandler SystemEvents.PowerModeChanged, AddressOf _SysResume

    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Double buffering with user painting and painting only in WM_PAINT to reduce flicker
            ' on redraw.
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

            _SC_Main.SplitterDistance = 482

            ' The three one-shot timers are stopped so that none fires before the code that starts
            ' them has run.
            _Time_MP3Kick.Stop()
            _Time_MP3Stop.Stop()
            _Time_AlmStop.Stop()
            ' Set last so that the operation timer starts working only after every step above has
            ' completed.
            _FmEnv = True
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 初期表示ツリーとリストの設定
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Points the picture-folder tree at the user's Pictures folder; its directory-changed
            ' event then fills the picture list.
            _TV_PicSel.OzSelectedDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            ' The calendar's Shown loads the day; where the calendar starts hidden, it is loaded here.
            If _Form_Cal.Visible = False Then
                _DtChg()
            End If
            ' Start to Tray: Mono shows the window normal whatever WindowState the start set, so
            ' it is minimised again once it is first active.
            If _RqTray Then
                AddHandler Activated, AddressOf _StartToTray
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 起動時トレイ
    Private Sub _StartToTray(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Removes itself first, so only the first activation after start minimises the window
            ' and later activations leave it alone.
            RemoveHandler Activated, AddressOf _StartToTray
            WindowState = FormWindowState.Minimized
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 移動した位置を記録
    Private Sub Me_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Try
            ' Only the normal-state position is stored, so minimising or maximising does not
            ' overwrite the saved position.
            If WindowState = FormWindowState.Normal Then
                _LocX = Location.X
                _LocY = Location.Y
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 最小化して非表示かの判定
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Minimised means the window lives in the tray: the tray icon appears. ShowInTaskbar
            ' is left as it is: changing it re-creates the window, which under Mono loses the
            ' minimised state and the order of the panes' controls and loads the panes again.
            If WindowState = FormWindowState.Minimized Then
                _NI.Visible = True
            Else
                _NI.Visible = False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 終了処理
    Private Sub Me_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Shutdown order: hide _NI, stop playback and alarm, release the waitable timer,
            ' restore the wallpaper if it was changed, save settings, then End.
            _NI.Visible = False

            If _InMP3 Then          ' MP3停止
                _InMP3 = False
                _Stop_MP3()
            End If
            If _InAlarm Then        ' アラーム終了
                _InAlarm = False
                _Stop_Alarm()
            End If

            ' The timer is re-armed at the current time as an absolute UTC file time and then
            ' cancelled, closed and zeroed, so its handle is not used again.
            If _HTimer <> IntPtr.Zero Then
                Dim D1 As Date = Now
                Dim Dtmp As Long = D1.ToFileTimeUtc
                SetWaitableTimer(_HTimer, Dtmp, 0, Nothing, Nothing, True)
                CancelWaitableTimer(_HTimer)
                CloseHandle(_HTimer)
                _HTimer = IntPtr.Zero
            End If

            ' Wallpaper is restored only when the wallpaper option was in use.
            If _RqWallPaper Then
                _RestoreWallPaper()
            End If
            ' End terminates the process immediately after settings are written; nothing after it
            ' runs.
            _WrtIni()

            End

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 休止復帰
    Private Sub _SysResume(ByVal sender As Object, ByVal e As Microsoft.Win32.PowerModeChangedEventArgs)
        ' Only resume is handled. The timer is set one second ahead and _ResumeTime records the
        ' same moment.
        If e.Mode = PowerModes.Resume Then
            If _HTimer <> IntPtr.Zero Then
                Dim Dtmp As Long = Now.AddSeconds(1).ToFileTimeUtc
                _ResumeTime = Now.AddSeconds(1)
                Dim RtnBool As Boolean = SetWaitableTimer(_HTimer, Dtmp, 0, Nothing, Nothing, True)
            End If
        End If
    End Sub

    ' 表示モード変更
    Private Sub _TgrB_Dsp_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _TgrB_Cal.CheckedChanged, _TgrB_Graf.CheckedChanged, _
                                                                _TgrB_List.CheckedChanged, _TgrB_Opt.CheckedChanged
        Try
            ' Any CheckedChanged raised before _BtnHold is cleared, including any raised during
            ' _ChgDspMode, returns here, so the flags set below are not overwritten by nested
            ' calls.
            If _BtnHold Then Exit Sub
            _BtnHold = True
            Dim wkChkB As CheckBox = CType(sender, CheckBox)
            Select Case wkChkB.Name
                Case "_TgrB_Graf"
                    ' In two-pane mode, Graf and Opt are one pair and Cal and List are another,
                    ' and each pair always holds opposite values. In one-pane mode, checking a
                    ' button clears the other three flags, while unchecking it leaves all four
                    ' False.
                    If _Rq2Pain Then
                        _RqGraf2P = wkChkB.Checked
                        _RqOpt2P = Not wkChkB.Checked
                    Else
                        _RqGraf1P = wkChkB.Checked
                        If _RqGraf1P Then
                            _RqOpt1P = False
                            _RqCal1P = False
                            _RqList1P = False
                        End If
                    End If
                Case "_TgrB_Opt"
                    If _Rq2Pain Then
                        _RqGraf2P = Not wkChkB.Checked
                        _RqOpt2P = wkChkB.Checked
                    Else
                        _RqOpt1P = wkChkB.Checked
                        If _RqOpt1P Then
                            _RqGraf1P = False
                            _RqCal1P = False
                            _RqList1P = False
                        End If
                    End If
                Case "_TgrB_Cal"
                    If _Rq2Pain Then
                        _RqCal2P = wkChkB.Checked
                        _RqList2P = Not wkChkB.Checked
                    Else
                        _RqCal1P = wkChkB.Checked
                        If _RqCal1P Then
                            _RqGraf1P = False
                            _RqOpt1P = False
                            _RqList1P = False
                        End If
                    End If
                Case "_TgrB_List"
                    If _Rq2Pain Then
                        _RqCal2P = Not wkChkB.Checked
                        _RqList2P = wkChkB.Checked
                    Else
                        _RqList1P = wkChkB.Checked
                        If _RqList1P Then
                            _RqGraf1P = False
                            _RqOpt1P = False
                            _RqCal1P = False
                        End If
                    End If
            End Select
            ' Applies the flags just set to the panes, then releases the guard.
            _ChgDspMode()

            _BtnHold = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 1P<->2P
    Private Sub _B_2Pain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_2Pain.Click
        Try
            ' Switches between one- and two-pane mode; _ChgDspMode rebuilds the layout from the
            ' _Rq*1P or _Rq*2P flags for the new mode.
            _Rq2Pain = Not _Rq2Pain
            _ChgDspMode()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_StopMP3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_StopMP3.Click
        Try
            ' Stops whichever of music and alarm is running; each flag is cleared before its stop
            ' call.
            If _InMP3 Then
                _InMP3 = False
                _Stop_MP3()
            End If

            If _InAlarm Then
                _InAlarm = False
                _Stop_Alarm()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Min_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Min.Click
        Try
            _Form_Base.WindowState = FormWindowState.Minimized
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 背景選択
    Private Sub _B_OK_SelPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_OK_SelPic.Click
        Try
            ' Day preview drops files with no schedule target. Otherwise, _SelIdx must name an
            ' existing _Scd entry, and there must be files in the list and a current selection.
            If Not _DayPreview Then
                If _SelIdx < 0 OrElse _SelIdx > _Scd.Count - 1 Then Exit Sub
                If _ImgList Is Nothing Then Exit Sub
                If _ImgList.Count = 0 Then Exit Sub
                If _LV_PicSel.Items.Count = 0 Then Exit Sub
                If _LV_PicSel.SelectedIndices.Count = 0 Then Exit Sub
            End If

            _P_PicSel.Visible = False

            ' Each selected file is dropped in turn; the two-argument form attaches it to schedule
            ' entry _SelIdx.
            For Each FN As String In _SelImgList
                If _DayPreview Then
                    _DropFile(FN)
                Else
                    _DropFile(FN, _SelIdx)
                End If
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Cnl_SelPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Cnl_SelPic.Click
        Try
            _P_PicSel.Visible = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_End_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_End.Click
        Try
            _Form_Base.Close()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Prv_Pic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Prv_Pic.Click
        Try
            _SelImgIdx -= 1
            ' Clamped at the first picture; _B_Nxt_Pic clamps at the last (with _ImgCnt 5, index 4
            ' plus 1 stays 4).
            If _SelImgIdx < 0 Then _SelImgIdx = 0
            _PreView(False, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Nxt_Pic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Nxt_Pic.Click
        Try
            _SelImgIdx += 1
            If _SelImgIdx > _ImgCnt - 1 Then _SelImgIdx = _ImgCnt - 1
            _PreView(False, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Cnl_Pic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Cnl_Pic.Click
        Try
            _AllPreview = False
            _DayPreview = False
            _P_Pic.Visible = False

            ' A preview opened in override mode also changed the display, so closing it restores
            ' the one-pane graph view and the title with the selected date as "MM月dd日".
            If _OvrMode > 0 Then
                _RqGraf1P = True
                _RqCal1P = False

                _OvrMode = 0
                _ChgDspMode()
                Me.Text = _VerStr & " < " & _SelDt.ToString("MM月dd日") & " >"
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _TV_PicSel_OzDirectoryChanged(ByVal sender As Object, ByVal e As OzDirTV.OzDirectoryChangedEventArgs) Handles _TV_PicSel.OzDirectoryChanged
        Try
            ' A link entry lists its target folder rather than the link itself.
            If e.DirectoryLink Then
                _LV_PicSel.OzDirectory = e.LinkDirectory
            Else
                _LV_PicSel.OzDirectory = e.SelectedDirectory
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _LV_PicSel_Completed(ByVal sender As Object, ByVal e As OzTNLV.OzMakeListViewCompletedEventArgs) Handles _LV_PicSel.OzMakeListViewCompleted
        Try
            ' Rebuilt on every list completion; empty names are skipped, and a null file array
            ' leaves the list empty.
            _ImgList.Clear()
            If e.AllFiles Is Nothing Then Exit Sub

            For Each aryFN As String In e.AllFiles
                If aryFN = "" Then
                Else
                    _ImgList.Add(aryFN)
                End If
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _LV_PicSel_IndexChanged(ByVal sender As Object, ByVal e As OzTNLV.OzSelectedIndexChangedEventArgs) Handles _LV_PicSel.OzSelectedIndexChanged
        Try
            ' Tracks the current multi-selection for the OK button; empty names are skipped, and
            ' no selection leaves it empty.
            _SelImgList.Clear()
            If e.SelectedFile Is Nothing Then Exit Sub

            For Each aryFN As String In e.SelectedFile
                If aryFN = "" Then
                Else
                    _SelImgList.Add(aryFN)
                End If
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_End_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_End1.Click
        Try
            Close()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_RfT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_RfT.Click
        Try
            ' Restores the window; Me_Resize also hides _NI once the state is Normal.
            _NI.Visible = False
            WindowState = FormWindowState.Normal
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_Open.Click
        Try
            ' Opens the picture currently in the preview with _ExcPgm.
            _ExcPgm(_SelImg)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_RotR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_RotR.Click
        Try
            _PB_Pic.OzRotateRight = True
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_RotL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_RotL.Click
        Try
            _PB_Pic.OzRotateLeft = True
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_RotNon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_RotNon.Click
        Try
            ' Clearing both rotation flags shows the picture unrotated.
            _PB_Pic.OzRotateRight = False
            _PB_Pic.OzRotateLeft = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_Del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_Del.Click
        Try
            ' Removes the picture currently in the preview.
            _RmvFile(_SelImg)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_ClosePV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MI_ClosePV.Click
        Try
            _P_Pic.Visible = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 動作タイマーでチェック
    Private Sub _Time_Ope_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _Time_Ope.Elapsed
        Try
            Dim NowDT As DateTime = Now
            Dim ExecRun As Boolean = False
            Dim ChkNxtZ As Boolean = False
            Dim NowTime4 As Integer
            Dim NowTime6 As Integer
            Dim NowTimeS As Integer
            Dim RtnMsg As String = ""

            ' Ticks before Load has finished are ignored.
            If Not _FmEnv Then Exit Sub

            ' Two integer clocks: NowTime6 as HHmmss for the per-second guard and NowTime4 as
            ' HHmm, compared with schedule and task times (at 09:30:15 they are 93015 and 930).
            NowTime6 = NowDT.Hour * 10000 + NowDT.Minute * 100 + NowDT.Second
            NowTime4 = NowDT.Hour * 100 + NowDT.Minute
            NowTimeS = NowDT.Second

            If NowTime6 = _PrvTime6 Then Exit Sub
            _PrvTime6 = NowTime6

            '分表示
            _Form_Graf._L_TimeDisp.Text = Now.ToString("HH時mm分")
            _Form_Graf._L_Sec.Text = Now.ToString("ss")

            '実行予定ありのデータがDisp中インデックス内に存在するか
            Dim PrvTime As Integer
            ' On today's view, finds the entry whose span holds the current minute (start at or
            ' before it, end after it); when several match, the last one becomes _CurZn, and the
            ' previous value moves to _PrvZn.
            If _SelDt = Today Then
                If _ScdCnt > 0 Then
                    For WkIDX As Integer = 0 To _ScdCnt - 1
                        If _Scd(WkIDX)._TimeS1Chk <= NowTime4 AndAlso _Scd(WkIDX)._TimeS2 > NowTime4 Then
                            ExecRun = True
                            If WkIDX <> _CurZn Then
                                ChkNxtZ = True
                                _PrvZn = _CurZn
                                _CurZn = WkIDX
                            End If
                        End If
                    Next
                End If
            End If

            ' 毎時59分 チャイム
            If _RqBell AndAlso Now.Minute = 59 AndAlso Now.Second > 55 Then
                _Notice(Today.AddHours(Now.Hour + 1))
            End If

            ' Everything below runs once per minute.
            If NowTime4 = _PrvTime4 Then Exit Sub
            _PrvTime4 = NowTime4

            '分開始ラインチェック(タスク実行)
            _ClkChk()

            ' At 23:59 every task's done flag is cleared so that tasks can fire again the next
            ' day; each element is changed through _WkTaskStrct and stored back into the list.
            If NowTime4 = 2359 Then '実行中フラグチェク再起動用
                If _TaskList.Count > 0 Then
                    For TIDX As Integer = 0 To _TaskList.Count - 1
                        _WkTaskStrct = _TaskList(TIDX)
                        _WkTaskStrct._Done = False
                        _TaskList(TIDX) = _WkTaskStrct
                    Next
                End If
            End If

            ' Just after midnight, a view still on the previous day is moved to today, with zones
            ' and the end reservation cleared before _DtChg reloads the day.
            If NowTime4 = 0 AndAlso _SelDt = Today.AddDays(-1) Then '前日表示中に日付が変わってれば強制リセット
                _CurZn = -1
                _PrvZn = -1
                _SelDt = Today
                _RsvTime = -1
                _DtChg()
            End If

            '休日or特別日のシフト操作存在してるか？
            _ShiftChk()

            ' The external-change check is skipped while an entry is being added, moved or
            ' edge-dragged, so a reload cannot replace data that is being edited.
            If _InAddMode = False AndAlso _InTimeMove = False AndAlso _OnLEdge = False AndAlso _OnTEdge = False Then
                _Chk_Dirty()
                If _IsDirty Then
                    Debug.WriteLine("dirty")
                    ' カレンダー再表示
                    _Make_Cal()
                    ' 休日テーブル作成
                    _Read_Holid()
                    ' 特別日テーブル作成
                    _Read_SpecialD()
                    ' タスクテーブル作成
                    _Read_Task()

                    ' The date is saved because _DtChg and _ReadMonth rebuild the views, and it is
                    ' put back into the calendar afterwards. StartYM takes year*100+month.
                    _SelDtBack = _SelDt                 ' 表示対象日を一時データ置き場に移し退避
                    _Form_Cal._Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month
                    _DtChg()                            ' 対象の予定データ再作成
                    _ReadMonth(True)                    ' 対象月の表示データ再作成(カレンダー)
                    _Form_Cal._Cal.ActiveDate = _SelDtBack      ' 退避してた日付に戻す
                    _ModeReset()
                    _Form_Base._Sts.Text = "外部更新がありました"
                Else
                    ' With no external change, the schedule is re-read only when the chase option
                    ' is on; _Graf redraws in either case.
                    If _RqChase Then
                        _ReadScd()
                    End If
                End If
                _Graf()
            End If

            If _TaskList.Count > 0 Then
                For TIDX As Integer = 0 To _TaskList.Count - 1
                    _WkTaskStrct = _TaskList(TIDX)
                    ' Disabled tasks and tasks already done today are skipped, and _DtChk decides
                    ' whether the task applies to today.
                    If _WkTaskStrct._Enable = False OrElse _WkTaskStrct._Done Then
                        Continue For
                    End If

                    If _DtChk(Today, _WkTaskStrct) Then
                        Select Case _WkTaskStrct._Act
                            ' Shutdown, reboot, screen-off and sleep tasks fire at _WarnTime, not
                            ' at their own start. Both times are HHmmss, so "\ 100" drops the
                            ' seconds (223000 becomes 2230) before the compare with NowTime4.
                            Case 4, 5, 7, 8     '終日処理のみ
                                If _WarnTime \ 100 = NowTime4 Then
                                    'タイマー復帰
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        Select Case _WkTaskStrct._Act
                                            Case 4  'PCシャットダウン
                                                _ShtDwnRbt(1)
                                            Case 5  'PC再起動
                                                _ShtDwnRbt(2)
                                            Case 7  'スクリーンOFF
                                                _ShtDwnRbt(3)
                                            Case 8  'スリープ
                                                ' For sleep, the wake-up time from the task data is
                                                ' stored before _ShtDwnRbt(4).
                                                _ResumeTime = _ChgTime(_WkTaskStrct._ActData)
                                                _ShtDwnRbt(4)
                                        End Select
                                    End If
                                    _WkTaskStrct._Done = True
                                    _TaskList(TIDX) = _WkTaskStrct
                                    ' The loop stops at the first task that fires this minute.
                                    Exit For
                                End If
                            Case Else
                                ' Other tasks fire at their own start minute, again with seconds
                                ' dropped by "\ 100".
                                If _WkTaskStrct._ST \ 100 = NowTime4 Then
                                    Select Case _WkTaskStrct._Act
                                        Case 1
                                            If _ClkAct = False OrElse _RqClkExc Then
                                                ' _InMP3 is set even when _AlwMP3 blocks playback;
                                                ' the stop timer is started before playback.
                                                _InMP3 = True
                                                If _AlwMP3 Then
                                                    _Time_MP3Stop.Start()
                                                    _Play_MP3()
                                                End If
                                            End If
                                            _WkTaskStrct._Done = True
                                            _TaskList(TIDX) = _WkTaskStrct
                                        Case 2
                                            If _ClkAct = False OrElse _RqClkExc Then
                                                _ExcPgm(_WkTaskStrct._ActData)
                                            End If
                                            _WkTaskStrct._Done = True
                                            _TaskList(TIDX) = _WkTaskStrct
                                        Case 3
                                            ' Message tasks ignore _RqClkExc. The text is kept
                                            ' in RtnMsg and shown with a schedule message of this
                                            ' minute, or alone at the end.
                                            If _ClkAct = False Then
                                                RtnMsg = Trim(_WkTaskStrct._ActData)
                                            End If
                                            _WkTaskStrct._Done = True
                                            _TaskList(TIDX) = _WkTaskStrct
                                        Case 9
                                            If _ClkAct = False OrElse _RqClkExc Then
                                                _Play_Alarm()
                                            End If
                                            _WkTaskStrct._Done = True
                                            _TaskList(TIDX) = _WkTaskStrct
                                    End Select
                                    Exit For
                                End If
                        End Select
                    End If
                Next
            End If

            ' When the minute reaches the reserved end time, exactly one queued end action runs,
            ' chosen in the order of this ElseIf chain, and its flag is cleared.
            If NowTime4 = _RsvTime Then
                _RsvTime = -1
                If _RqPlay Then
                    _RqPlay = False
                    _InMP3 = True
                    _StartTime = Now
                    ' The stop time is _PlayTime minutes after now.
                    _EndTime = DateAdd(DateInterval.Minute, _PlayTime, Now)
                    If _AlwMP3 Then
                        _Time_MP3Stop.Start()
                        _Play_MP3()
                    End If
                ElseIf _RqExec Then
                    _RqExec = False
                    _ExcPgm(_RqPgm)
                ElseIf _RqMsg OrElse RtnMsg <> "" Then
                    _RqMsg = False
                    ' A schedule end message and a task message from this minute are joined with a
                    ' comma ("A" and "B" give "A,B"); both are then cleared, so the final line
                    ' does not show them again.
                    If RtnMsg <> "" AndAlso _RqMsgTxt <> "" Then
                        _WkMsg(_RqMsgTxt & "," & RtnMsg)
                    ElseIf RtnMsg <> "" Then
                        _WkMsg(RtnMsg)
                    ElseIf _RqMsgTxt <> "" Then
                        _WkMsg(_RqMsgTxt)
                    End If
                    _RqMsgTxt = ""
                    RtnMsg = ""
                ElseIf _RqOTShtDwn Then
                    _RqOTShtDwn = False
                    ' Form_Down counts down and closes this window itself when it fires.
                    _ShtDwnRbt(1)
                ElseIf _RqOTRebt Then
                    _RqOTRebt = False
                    _ShtDwnRbt(2)
                ElseIf _RqSleep1 Then
                    _RqSleep1 = False
                    _ShtDwnRbt(3)
                ElseIf _RqSleep2 Then
                    _RqSleep2 = False
                    _ShtDwnRbt(4)
                ElseIf _RqAlarm Then
                    _RqAlarm = False
                    _Play_Alarm()
                End If
            End If

            ' Handles the first entry whose start has passed and is not yet done, then exits, so
            ' at most one entry is processed per minute.
            If _ScdCnt > 0 Then
                For WkINX = 0 To _ScdCnt - 1
                    If _Scd(WkINX)._TimeS1Chk <= NowTime4 AndAlso _Scd(WkINX)._Done = False Then
                        Dim WkStrct As _ScdStrct
                        ' The entry is marked done through a local variable stored back into _Scd,
                        ' so it is not picked up again.
                        WkStrct = _Scd(WkINX)       ' 実行済み
                        WkStrct._Done = True
                        _Scd(WkINX) = WkStrct

                        ' The entry's end minute becomes the new reservation; this replaces any
                        ' earlier reservation that has not yet fired.
                        _RsvTime = _Scd(WkINX)._TimeS2

                        '終了得スケ実行チェク(再生、実行、メッセージ、PCシャットダウン、再起動、スリープ、スクリーン休・復帰、アラーム
                        If _Scd(WkINX)._EndScd > 0 Then
                            Select Case _Scd(WkINX)._EndScd
                                Case 1
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _RqPlay = True
                                    End If
                                Case 2
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _RqExec = True
                                        _RqPgm = _Scd(WkINX)._ActData2
                                    End If
                                Case 3
                                    If _ClkAct = False Then
                                        _RqMsg = True
                                        _RqMsgTxt = _Scd(WkINX)._Comment
                                    End If
                                Case 4  'PCシャットダウン
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _RqOTShtDwn = True
                                    End If
                                Case 5  'PC再起動
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _RqOTRebt = True
                                    End If
                                Case 7  'スクリーンOFF
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _RqSleep1 = True
                                    End If
                                Case 8  'ｽﾘｰﾌﾟ
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _RqSleep2 = True
                                        ' The end data holds the wake-up time "HH:mm".
                                        _ResumeTime = _ChgTime(_Scd(WkINX)._ActData2)
                                    End If
                                Case 9  'アラーム
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _RqAlarm = True
                                    End If
                            End Select
                        End If

                        '開始時スケ実行チェク(再生、実行、メッセージ、PCシャットダウン、再起動、スリープ、スクリーン休・復帰
                        If _Scd(WkINX)._TimeS1Chk = NowTime4 AndAlso _Scd(WkINX)._BgnScd > 0 Then
                            ' All start actions except 3 and 6 first show the entry's message,
                            ' which is merged with any pending task message; types 3 and 6 show it
                            ' in their own cases below.
                            If _Scd(WkINX)._BgnScd <> 3 AndAlso _Scd(WkINX)._BgnScd <> 6 Then
                                If _ClkAct = False Then
                                    _WkMsg(_Scd(WkINX), RtnMsg)
                                    RtnMsg = ""
                                End If
                            End If
                            Select Case _Scd(WkINX)._BgnScd
                                Case 1
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _InMP3 = True
                                        _StartTime = Now
                                        ' The stop time is _PlayTime minutes from now.
                                        _EndTime = DateAdd(DateInterval.Minute, _PlayTime, Now)
                                        If _AlwMP3 Then
                                            _Time_MP3Stop.Start()
                                            _Play_MP3()
                                        End If
                                    End If
                                Case 2
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _ExcPgm(_Scd(WkINX)._ActData1)
                                    End If
                                Case 3
                                    If _ClkAct = False Then
                                        _WkMsg(_Scd(WkINX), RtnMsg)
                                        RtnMsg = ""
                                    End If
                                Case 4  'PCシャットダウン
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _ShtDwnRbt(1)
                                    End If
                                Case 5  'PC再起動
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _ShtDwnRbt(2)
                                    End If
                                Case 6  'スクリーン休み
                                    If _ClkAct = False Then
                                        _WkMsg(_Scd(WkINX), RtnMsg)
                                        RtnMsg = ""
                                    End If
                                Case 7  'スクリーンOFF
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _ShtDwnRbt(3)
                                    End If
                                Case 8  'ｽﾘｰﾌﾟ
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        ' The wake-up time is taken from the entry's start data
                                        ' before the sleep call.
                                        _ResumeTime = _ChgTime(_Scd(WkINX)._ActData1)
                                        _ShtDwnRbt(4)
                                    End If
                                Case 9  'アラーム
                                    If _ClkAct = False OrElse _RqClkExc Then
                                        _Play_Alarm()
                                    End If
                            End Select
                        End If

                        Exit For
                    End If
                Next
            End If

            ' A task message that no schedule message took this minute is shown by itself.
            If RtnMsg <> "" Then _WkMsg(RtnMsg)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 指定時に自動でトレイに入る
    Private Sub _Time_2Tray_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Time_2Tray.Tick
        Try
            ' One-shot: stopped on every tick. After a return from the tray with _RqMini set, the
            ' window is minimised again; otherwise a visible message window is hidden. _RqMini is
            ' cleared in every case.
            _Time_2Tray.Stop()
            If _BackFromTray Then
                If _RqMini Then
                    WindowState = FormWindowState.Minimized
                End If
            ElseIf _Form_Msg.Visible Then
                _Form_Msg.Hide()
            End If
            _RqMini = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' 設定時間にMP3を停止(時刻)
    Private Sub _Time_MP3Stop_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Time_MP3Stop.Tick
        Try
            ' One-shot timer: playback is stopped the play time (_PlayTime minutes) after it starts;
            ' the alarm has its own timer.
            _Time_MP3Stop.Stop()
            If _InMP3 Then          ' MP3停止
                _InMP3 = False
                _Stop_MP3()
            End If
            If _InAlarm Then        ' アラーム終了
                _InAlarm = False
                _Stop_Alarm()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' アラーム時間でアラームを停止
    Private Sub _Time_AlmStop_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Time_AlmStop.Tick
        Try
            ' One-shot timer: the alarm is stopped the alarm time (_AlmTime minutes) after it starts.
            _Time_AlmStop.Stop()
            If _InAlarm Then        ' アラーム終了
                _InAlarm = False
                _Stop_Alarm()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' MP3再生遅れ
    Private Sub _Time_MP3Play_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Time_MP3Kick.Tick
        Try
            ' One-shot delay between setting up the player and starting it; the timer is stopped
            ' before play so that it does not repeat.
            _Time_MP3Kick.Stop()
            _WMP_MP3.controls.play()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ' タスクトレイクリック
    Private Sub _NI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _NI.MouseDown
        Try
            ' Only the left button restores the window; other buttons leave it minimised.
            If e.Button = MouseButtons.Left Then
                _NI.Visible = False
                WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Class
