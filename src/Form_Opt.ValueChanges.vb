' Handlers that copy the options form's check boxes, radio buttons, numeric spinners and text
' boxes into form fields such as the _Rq* flags, _AlignTime and _Volume. Some handlers stop there,
' while others apply the change at once to the calendar, graph or base form, rebuild the
' wallpaper, or call _ModeReset. The task-related boxes edit only the entry of _TaskList at index
' _SelTask, going through the shared working copy _WkTaskStrct. While _OnSet is True, the
' week-start handlers ignore changes. Every handler sends any exception to _LogOut, so a failure
' never leaves the event handler.
Option Strict Off

Imports System.Windows.Forms

Imports IWshRuntimeLibrary

Partial Public Class Form_Opt
    Inherits Form

#Region "公開プロパティメソッド"

#End Region

#Region "非公開定数・変数定義"

#End Region

#Region "イベント処理"

    '----- 壁紙モード -----
    Private Sub _ChkB_WallPaper_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_WallPaper.CheckedChanged

        ' The flag is stored before anything else because _MakWallPaper, _RestoreWallPaper and
        ' _ModeReset run after it in this handler.
        Try
            _RqWallPaper = _ChkB_WallPaper.Checked
            ' The "with calendar" box can only be changed while wallpaper mode is on. Turning
            ' wallpaper off greys it out but keeps its checked state.
            _ChkB_WithCal.Enabled = _RqWallPaper

            ' A wallpaper is built only when the mode is on and a wallpaper file path is set.
            ' Every other case restores the previous wallpaper, including the case where the box
            ' is checked but _WPFile is empty.
            If _RqWallPaper = True AndAlso _WPFile <> "" Then
                _MakWallPaper()
            Else
                _RestoreWallPaper()
            End If

            ' _ModeReset runs on both branches, so a mode refresh follows every toggle.
            _ModeReset()

        Catch ex As Exception

            _LogOut(ex)

        End Try

    End Sub
    Private Sub _ChkB_WithCal_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_WithCal.CheckedChanged

        Try
            _RqWithCal = _ChkB_WithCal.Checked

            ' The calendar option changes only the wallpaper content. It is rebuilt only while
            ' wallpaper mode is active with a file set; otherwise the new flag just waits until
            ' wallpaper mode is next switched on.
            If _RqWallPaper = True AndAlso _WPFile <> "" Then
                _MakWallPaper()
            End If

            ' Unlike the wallpaper rebuild above, the mode refresh is unconditional.
            _ModeReset()

        Catch ex As Exception

            _LogOut(ex)

        End Try

    End Sub

    '----- 座標付加 -----
    Private Sub _ChkB_ItemIcon_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_ItemIcon.CheckedChanged
        ' Besides storing the flag, this handler calls _ModeReset. The bell, clock-exception,
        ' repaint and SQL handlers below only store their flags.
        Try
            _RqIcon = _ChkB_ItemIcon.Checked
            _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- チャイム付加 -----
    Private Sub _ChkB_NoticeTime_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_NoticeTime.CheckedChanged

        ' Stores the flag only. Nothing is refreshed here.
        Try
            _RqBell = _ChkB_NoticeTime.Checked

        Catch ex As Exception

            _LogOut(ex)

        End Try

    End Sub

    '----- イベント重複警告 -----
    Private Sub _ChkB_ExcClk_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_ExcClk.CheckedChanged

        Try
            _RqClkExc = _ChkB_ExcClk.Checked

        Catch ex As Exception

            _LogOut(ex)

        End Try

    End Sub

    '----- 絵の繰り返し -----
    Private Sub _ChkB_RPain_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_RPain.CheckedChanged
        Try
            _RqPicRPain = _ChkB_RPain.Checked

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- SQL出力 -----
    Private Sub _ChkB_OutSQL_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_OutSQL.CheckedChanged

        Try
            _RqOutSQL = _ChkB_OutSQL.Checked

        Catch ex As Exception

            _LogOut(ex)

        End Try

    End Sub

    'カレンダーを和暦表示
    Private Sub _ChkB_JCal_CheckedChanged(
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles _ChkB_JCal.CheckedChanged

        ' A Japanese culture whose calendar is replaced by JapaneseCalendar, so that the "gg" and
        ' "yy" formats below produce the era name and the year within that era.
        Dim SysJPDef As System.Globalization.CultureInfo
        Try
            _JCal = _ChkB_JCal.Checked
            If _Form_Cal Is Nothing = False Then
                ' _SelDt is saved before _ReadMonth(True) and put back after it. Whatever
                ' _ReadMonth leaves in _SelDt is replaced by the date selected before the switch,
                ' and the calendar is then moved back to that date.
                _SelDtBack = _SelDt
                _Form_Cal._Cal.JapaneseCalendar = _JCal
                _ReadMonth(True)
                _SelDt = _SelDtBack
                _Form_Cal._Cal.ActiveDate = _SelDt
            End If

            ' The culture is created on every toggle, even when the Gregorian branch below ends up
            ' not using it.
            SysJPDef = New System.Globalization.CultureInfo("ja-jp", True)
            SysJPDef.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

            If _JCal = True Then
                ' Builds the year label from the first character of the era name followed by the
                ' two-digit era year and 年. For example, a date in the fifth year of an era gives
                ' that era's first character followed by "05年".
                _Form_Graf._L_Year.Text = _SelDt.ToString("gg", SysJPDef) _
                                                            .Substring(0, 1) _
                                            + _SelDt.ToString("yy年", SysJPDef)
            Else
                ' The Gregorian label uses the four-digit year under the current culture, for
                ' example "2024年"-style text from "yyyy年".
                _Form_Graf._L_Year.Text = _SelDt.ToString("yyyy年")
            End If

            '----- 壁紙作成 -----
            If _RqWallPaper = True AndAlso _WPFile <> "" Then
                ' The era choice can change dates drawn on the wallpaper, so an active wallpaper
                ' is regenerated.
                _MakWallPaper()
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    'カレンダーの和暦表示
    Private Sub _ChkB_JHdr_CheckedChanged(
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles _ChkB_JHdr.CheckedChanged

        Try
            _JHdr = _ChkB_JHdr.Checked
            ' This handler follows the same save, reload and restore sequence as the era-calendar
            ' handler, with JapaneseHeader as the property being applied. Nothing happens to the
            ' calendar while _Form_Cal is Nothing.
            If _Form_Cal Is Nothing = False Then
                _SelDtBack = _SelDt
                _Form_Cal._Cal.JapaneseHeader = _JHdr
                _ReadMonth(True)
                _SelDt = _SelDtBack
                _Form_Cal._Cal.ActiveDate = _SelDt
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    'カレンダーの日曜始まり
    Private Sub _ChkB_SunStr_CheckedChanged(
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles _ChkB_SunStr.CheckedChanged

        Try
            _SunStr = _ChkB_SunStr.Checked
            If _Form_Cal Is Nothing = False Then
                _SelDtBack = _SelDt
                ' Changing the first day of the week reflows the month grid, so the month is
                ' reloaded and the previously selected date is made active again.
                _Form_Cal._Cal.SundayStart = _SunStr
                _ReadMonth(True)
                _SelDt = _SelDtBack
                _Form_Cal._Cal.ActiveDate = _SelDt
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

#End Region

#Region "タスク用CheckBox変更"

    '----- タスク有効 -----
    Private Sub _ChkB_Enable_Task_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_Enable_Task.CheckedChanged
        Try
            ' With no task list or an empty one, the box's state is not stored anywhere. It still
            ' shows the value the user set.
            If IsNothing(_TaskList) = True OrElse _
                                    _TaskList.Count = 0 Then
                Exit Sub
            End If

            ' Read, change, write back: the entry at _SelTask is copied into _WkTaskStrct, edited,
            ' and assigned back to the same index. The assignment is what keeps the change if the
            ' list holds value-type entries.
            _WkTaskStrct = _TaskList.Item(_SelTask)
            _WkTaskStrct._Enable = _ChkB_Enable_Task.Checked
            _TaskList.Item(_SelTask) = _WkTaskStrct

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 曜日実行有効 -----
    Private Sub _ChkB_Enable_DoW_Task_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_Enable_DoW_Task.CheckedChanged

        Dim WkCtrols() As Control
        Dim WkCName As String
        Dim WkI As Integer
        Try
            If _ChkB_Enable_DoW_Task.Checked = True Then
                ' Day-of-week and day-of-month scheduling exclude each other. Unchecking the day
                ' box here runs its handler right away, which disables the 31 day boxes and stores
                ' _EnbDays = False on the same task.
                _ChkB_Enable_Day_Task.Checked = False

                _ChkB_W1_Task.Enabled = True
                _ChkB_W2_Task.Enabled = True
                _ChkB_W3_Task.Enabled = True
                _ChkB_W4_Task.Enabled = True
                _ChkB_W5_Task.Enabled = True

                ' Finds the seven weekday boxes by building their names, _ChkB_Y_1_Task through
                ' _ChkB_Y_7_Task, and searching child containers recursively. If a name is not
                ' found, indexing the empty result throws, the Catch logs it, and the remaining
                ' boxes are skipped.
                For WkI = 1 To 7
                    WkCName = "_ChkB_Y_" & WkI.ToString & "_Task"
                    WkCtrols = Me.Controls.Find(WkCName, True)
                    CType(WkCtrols(0), Windows.Forms.CheckBox).Enabled = True
                Next
            Else
                _ChkB_W1_Task.Enabled = False
                _ChkB_W2_Task.Enabled = False
                _ChkB_W3_Task.Enabled = False
                _ChkB_W4_Task.Enabled = False
                _ChkB_W5_Task.Enabled = False

                For WkI = 1 To 7
                    WkCName = "_ChkB_Y_" & WkI.ToString & "_Task"
                    WkCtrols = Me.Controls.Find(WkCName, True)
                    CType(WkCtrols(0), Windows.Forms.CheckBox).Enabled = False
                Next
            End If
            ' The boxes are enabled or disabled before this check, so the screen reacts even when
            ' no task is selected or the list is empty.
            If IsNothing(_TaskList) = True OrElse _
                                        _TaskList.Count = 0 Then
                Exit Sub
            End If

            _WkTaskStrct = _TaskList.Item(_SelTask)
            _WkTaskStrct._EnbDoW = _ChkB_Enable_DoW_Task.Checked
            _TaskList.Item(_SelTask) = _WkTaskStrct

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 日付実行有効 -----
    Private Sub _ChkB_Enable_Day_Task_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_Enable_Day_Task.CheckedChanged

        Dim WkCtrols() As Control
        Dim WkCName As String
        Dim WkI As Integer
        Try
            If _ChkB_Enable_Day_Task.Checked = True Then
                ' This is the mirror of the weekday handler. Checking this box clears the weekday
                ' box, whose handler then disables the week and weekday boxes and stores _EnbDoW =
                ' False.
                _ChkB_Enable_DoW_Task.Checked = False

                ' The day box names use two-digit numbers: 7 becomes "_ChkB_07_Task", and the loop
                ' runs from "_ChkB_01_Task" to "_ChkB_31_Task".
                For WkI = 1 To 31
                    WkCName = "_ChkB_" & WkI.ToString("00") & "_Task"
                    WkCtrols = Me.Controls.Find(WkCName, True)
                    CType(WkCtrols(0), Windows.Forms.CheckBox).Enabled = True
                Next
            Else
                For WkI = 1 To 31
                    WkCName = "_ChkB_" & WkI.ToString("00") & "_Task"
                    WkCtrols = Me.Controls.Find(WkCName, True)
                    CType(WkCtrols(0), Windows.Forms.CheckBox).Enabled = False
                Next
            End If
            If IsNothing(_TaskList) = True OrElse _
                                        _TaskList.Count = 0 Then
                Exit Sub
            End If

            _WkTaskStrct = _TaskList.Item(_SelTask)
            _WkTaskStrct._EnbDays = _ChkB_Enable_Day_Task.Checked
            _TaskList.Item(_SelTask) = _WkTaskStrct

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 祝日実行有効 -----
    Private Sub _ChkB_Holiday_Task_Changed( _
            ByVal sender As Object, ByVal e As EventArgs) _
            Handles _ChkB_Holiday_Task.CheckedChanged

        Try
            If IsNothing(_TaskList) = True OrElse _
                                    _TaskList.Count = 0 Then
                Exit Sub
            End If

            _WkTaskStrct = _TaskList.Item(_SelTask)
            ' Holiday and weekday execution exclude each other. Setting the weekday box to False
            ' runs its handler synchronously, and that handler overwrites the shared _WkTaskStrct
            ' with a fresh copy of the same entry. _EnbWeekDay is therefore set to False again
            ' here, so the final write carries both flags.
            If _ChkB_Holiday_Task.Checked = True Then
                _ChkB_Weekday_Task.Checked = False
                _WkTaskStrct._EnbWeekDay = False
            End If
            _WkTaskStrct._EnbHoliDay = _ChkB_Holiday_Task.Checked
            _TaskList.Item(_SelTask) = _WkTaskStrct

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 平日実行有効 -----
    Private Sub _ChkB_Weekday_Task_Changed( _
            ByVal sender As Object, ByVal e As EventArgs) _
            Handles _ChkB_Weekday_Task.CheckedChanged

        Try
            If IsNothing(_TaskList) = True OrElse _
                                    _TaskList.Count = 0 Then
                Exit Sub
            End If

            _WkTaskStrct = _TaskList.Item(_SelTask)
            ' This is the mirror of the holiday handler: checking the weekday box clears the
            ' holiday box and the holiday flag on the same task.
            If _ChkB_Weekday_Task.Checked = True Then
                _ChkB_Holiday_Task.Checked = False
                _WkTaskStrct._EnbHoliDay = False
            End If
            _WkTaskStrct._EnbWeekDay = _ChkB_Weekday_Task.Checked
            _TaskList.Item(_SelTask) = _WkTaskStrct

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 月末実行有効 -----
    Private Sub _ChkB_LastDay_Task_Changed( _
            ByVal sender As Object, ByVal e As EventArgs) _
            Handles _ChkB_LastDay_Task.CheckedChanged
        Try
            If IsNothing(_TaskList) = True OrElse _
                                    _TaskList.Count = 0 Then
                Exit Sub
            End If

            ' Month-end execution is independent of the other choices and is stored on its own.
            _WkTaskStrct = _TaskList.Item(_SelTask)
            _WkTaskStrct._EnbLastDay = _ChkB_LastDay_Task.Checked
            _TaskList.Item(_SelTask) = _WkTaskStrct

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 基準曜日 -----
    Private Sub _ChkB_BaseWeekday_Task_Changed(
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _ChkB_BaseWeekday_Task_Sun.CheckedChanged, _
                    _ChkB_BaseWeekday_Task_Mon.CheckedChanged, _
                    _ChkB_BaseWeekday_Task_Tue.CheckedChanged, _
                    _ChkB_BaseWeekday_Task_Wed.CheckedChanged, _
                    _ChkB_BaseWeekday_Task_Thu.CheckedChanged, _
                    _ChkB_BaseWeekday_Task_Fri.CheckedChanged, _
                    _ChkB_BaseWeekday_Task_Sat.CheckedChanged
        Try
            ' While _OnSet is True, the list is left untouched, so changes made under that flag do
            ' not rewrite it.
            If _WeekdayList Is Nothing = False AndAlso _
                   _OnSet = False Then
                ' The list is rebuilt from scratch from all seven boxes on each change, in
                ' ascending order with 0 = Sunday and 6 = Saturday. For example, if Monday and
                ' Friday are checked, the list becomes {1, 5}. If no box is checked, the list ends
                ' up empty.
                _WeekdayList.Clear()
                If _ChkB_BaseWeekday_Task_Sun.Checked = True Then
                    _WeekdayList.Add(0)
                End If
                If _ChkB_BaseWeekday_Task_Mon.Checked = True Then
                    _WeekdayList.Add(1)
                End If
                If _ChkB_BaseWeekday_Task_Tue.Checked = True Then
                    _WeekdayList.Add(2)
                End If
                If _ChkB_BaseWeekday_Task_Wed.Checked = True Then
                    _WeekdayList.Add(3)
                End If
                If _ChkB_BaseWeekday_Task_Thu.Checked = True Then
                    _WeekdayList.Add(4)
                End If
                If _ChkB_BaseWeekday_Task_Fri.Checked = True Then
                    _WeekdayList.Add(5)
                End If
                If _ChkB_BaseWeekday_Task_Sat.Checked = True Then
                    _WeekdayList.Add(6)
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

#End Region

#Region "RadioBox変更"

    Private Sub _RB_DispMode_Changed(
                ByVal sender As Object, _
                ByVal e As EventArgs) _
                Handles _RB_1P.CheckedChanged, _
                        _RB_2P.CheckedChanged, _
                        _RB_Graf1P.CheckedChanged, _
                        _RB_Graf2P.CheckedChanged, _
                        _RB_Opt1P.CheckedChanged, _
                        _RB_Opt2P.CheckedChanged, _
                        _RB_Cal1P.CheckedChanged, _
                        _RB_Cal2P.CheckedChanged, _
                        _RB_List1P.CheckedChanged, _
                        _RB_List2P.CheckedChanged

        Dim WkRB As RadioButton
        Try
            WkRB = CType(sender, RadioButton)

            ' A radio switch raises CheckedChanged twice, once for the box losing the check and
            ' once for the box gaining it. Only the box gaining the check is acted on.
            If WkRB.Checked = False Then Exit Sub
            ' The buttons form four groups. 1P and 2P set _Rq2Pain. Graf2P and Opt2P make a pair,
            ' as do Cal2P and List2P. Graf1P, Opt1P, Cal1P and List1P exclude one another, so
            ' exactly one of the four flags ends up True.
            Select Case WkRB.Name
                Case "_RB_1P"
                    _Rq2Pain = False

                Case "_RB_2P"
                    _Rq2Pain = True

                Case "_RB_Graf2P"
                    _RqGraf2P = True
                    _RqOpt2P = False

                Case "_RB_Opt2P"
                    _RqGraf2P = False
                    _RqOpt2P = True

                Case "_RB_Cal2P"
                    _RqCal2P = True
                    _RqList2P = False

                Case "_RB_List2P"
                    _RqCal2P = False
                    _RqList2P = True

                ' Each single-pane choice sets its own flag and clears the other three explicitly,
                ' so the flags stay exclusive even if they were changed elsewhere.
                Case "_RB_Graf1P"
                    _RqGraf1P = True
                    _RqOpt1P = False
                    _RqCal1P = False
                    _RqList1P = False

                Case "_RB_Opt1P"
                    _RqGraf1P = False
                    _RqOpt1P = True
                    _RqCal1P = False
                    _RqList1P = False

                Case "_RB_Cal1P"
                    _RqGraf1P = False
                    _RqOpt1P = False
                    _RqCal1P = True
                    _RqList1P = False

                Case "_RB_List1P"
                    _RqGraf1P = False
                    _RqOpt1P = False
                    _RqCal1P = False
                    _RqList1P = True

                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    Private Sub _RB_AdjMode_Changed(
                ByVal sender As Object, _
                ByVal e As EventArgs) _
                Handles _RB_E5.CheckedChanged, _
                        _RB_E10.CheckedChanged, _
                        _RB_E15.CheckedChanged, _
                        _RB_E20.CheckedChanged, _
                        _RB_E30.CheckedChanged, _
                        _RB_None.CheckedChanged

        Dim WkRB As RadioButton
        Try
            WkRB = CType(sender, RadioButton)

            ' The chosen name maps to a step of 5, 10, 15, 20 or 30. Any other sender, including
            ' _RB_None, sets 0. The Checked state is not tested here.
            Select Case WkRB.Name
                Case "_RB_E5"
                    _AlignTime = 5
                Case "_RB_E10"
                    _AlignTime = 10
                Case "_RB_E15"
                    _AlignTime = 15
                Case "_RB_E20"
                    _AlignTime = 20
                Case "_RB_E30"
                    _AlignTime = 30
                Case Else
                    _AlignTime = 0
            End Select

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    Private Sub _RB_Drop_Changed(
                ByVal sender As Object, _
                ByVal e As EventArgs) _
                Handles _RB_Copy.CheckedChanged, _
                        _RB_Link.CheckedChanged, _
                        _RB_Ask.CheckedChanged

        Dim WkRB As RadioButton
        Try
            WkRB = CType(sender, RadioButton)

            ' On the checked event, all three flags are read back from the group, so they always
            ' mirror the buttons. For example, choosing Link gives _RqCopy = False, _RqLink = True
            ' and _RqAsk = False.
            If WkRB.Checked = True Then
                _RqCopy = _RB_Copy.Checked
                _RqLink = _RB_Link.Checked
                _RqAsk = _RB_Ask.Checked
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Private Sub _RB_BaseWeekday_Task_Changed( _
            ByVal sender As Object, _
            ByVal e As EventArgs) _
            Handles _RB_BaseWeekday_Task_Sun.CheckedChanged, _
                    _RB_BaseWeekday_Task_Mon.CheckedChanged, _
                    _RB_BaseWeekday_Task_Tue.CheckedChanged, _
                    _RB_BaseWeekday_Task_Wed.CheckedChanged, _
                    _RB_BaseWeekday_Task_Thu.CheckedChanged, _
                    _RB_BaseWeekday_Task_Fri.CheckedChanged, _
                    _RB_BaseWeekday_Task_Sat.CheckedChanged
        Dim WkRB As RadioButton
        Try
            ' The _OnSet guard comes before the sender is read, so changes made while _OnSet is
            ' True never alter _StartOfWeek.
            If _OnSet = True Then Exit Sub

            WkRB = CType(sender, RadioButton)
            ' Only the newly checked button sets the start day, from 0 (Sunday) to 6 (Saturday).
            ' The event from the button being unchecked falls through.
            If WkRB.Checked = True Then
                Select Case WkRB.Name
                    Case "_RB_BaseWeekday_Task_Sun"
                        _StartOfWeek = 0
                    Case "_RB_BaseWeekday_Task_Mon"
                        _StartOfWeek = 1
                    Case "_RB_BaseWeekday_Task_Tue"
                        _StartOfWeek = 2
                    Case "_RB_BaseWeekday_Task_Wed"
                        _StartOfWeek = 3
                    Case "_RB_BaseWeekday_Task_Thu"
                        _StartOfWeek = 4
                    Case "_RB_BaseWeekday_Task_Fri"
                        _StartOfWeek = 5
                    Case "_RB_BaseWeekday_Task_Sat"
                        _StartOfWeek = 6
                End Select
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

#End Region

#Region "数値項目変更(OzUD)"

    '----- 音量 -----
    Private Sub _UD_Vol_Changed( _
            ByVal sender As Object, _
            ByVal e As OzUD.ValueChangedEventArgs) _
            Handles _UD_Vol.ValueChanged
        Try
            ' After the value is stored, _ChgVol applies the new volume. The voice volume below is
            ' only stored.
            _Volume = CInt(_UD_Vol.Value)
            _ChgVol()


        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 音声ボリューム -----
    Private Sub _UD_VoiceVol_Changed( _
            ByVal sender As Object, _
            ByVal e As OzUD.ValueChangedEventArgs) _
            Handles _UD_VoiceVol.ValueChanged

        Try
            _VoiceVol = CInt(_UD_VoiceVol.Value)

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub


    '----- MP3再生時間調整 -----
    Private Sub _UD_PlayTime_Changed( _
                  ByVal sender As Object, _
                  ByVal e As OzUD.ValueChangedEventArgs) _
                  Handles _UD_PlayTime.ValueChanged

        Try
            _PlayTime = CInt(_UD_PlayTime.Value)
            ' The spinner value is in minutes and is converted to milliseconds: 3 gives 3 × 60 ×
            ' 1000 = 180000. A value of 0 or less leaves the timer's previous interval unchanged.
            If _PlayTime > 0 Then
                _Form_Base._Time_MP3Stop.Interval =
                    _PlayTime * 60 * 1000
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub


    '----- アラームサウンド再生時間 -----
    Private Sub _UD_AlmTime_Changed( _
                ByVal sender As Object, _
                ByVal e As OzUD.ValueChangedEventArgs) _
                Handles _UD_AlmTime.ValueChanged

        Try
            _AlmTime = CInt(_UD_AlmTime.Value)
            ' Like the MP3 time above, this converts minutes to milliseconds (2 → 120000) and
            ' skips values of 0 or less.
            If _AlmTime > 0 Then
                _Form_Base._Time_AlmStop.Interval =
                        _AlmTime * 60 * 1000
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- 音声MIX時間 -----
    Private Sub _UD_MixTime_Changed( _
                    ByVal sender As Object, _
                    ByVal e As OzUD.ValueChangedEventArgs) _
                    Handles _UD_MixTime.ValueChanged
        Try
            _MixTime = CInt(_UD_MixTime.Value)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----- カレンダーの透過率 -----
    Private Sub _UD_CalOpa_Changed( _
            ByVal sender As Object, _
            ByVal e As OzUD.ValueChangedEventArgs) _
            Handles _UD_CalOpa.ValueChanged

        Try
            _CalOpa = CInt(_UD_CalOpa.Value)
            ' The stored value is also pushed straight to the calendar control's Opacity, so the
            ' calendar form must exist when this runs.
            _Form_Cal._Cal.Opacity = _CalOpa
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This value is applied on Leave rather than on every value change, so _ModeReset runs once
    ''' when focus leaves the spinner and not at each step.
    ''' </summary>
    Private Sub _UD_Alpha_Leave( _
                ByVal sender As Object, ByVal e As EventArgs) _
                Handles _UD_Alpha.Leave
        Try
            _Alpha = CInt(_UD_Alpha.Value)
            _ModeReset()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _UD_ChsTime_Leave( _
                ByVal sender As Object, ByVal e As EventArgs) _
                Handles _UD_ChsTime.Leave
        Try
            _ChaseSplit = CInt(_UD_ChsTime.Value)
            ' The schedule is reloaded with the new split value before _ModeReset, so the refresh
            ' works with data built under that value. This also runs only when focus leaves.
            _ReadScd()
            _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "TextBox処理"

    Private Sub _TB_MP3Folder_Leave( _
                    ByVal sender As Object, ByVal e As EventArgs) _
                    Handles _TB_MP3Folder.Leave
        Try
            ' Only a non-empty path to an existing directory is accepted, and the MP3 list is then
            ' rebuilt. Otherwise _MP3Folder keeps its earlier value, even though the box shows the
            ' rejected text.
            If _TB_MP3Folder.Text <> "" AndAlso _
                     IO.Directory.Exists(_TB_MP3Folder.Text) = True Then
                _MP3Folder = _TB_MP3Folder.Text
                _Make_MP3List()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _TB_Holiday_Year_Leave( _
        ByVal sender As Object, ByVal e As EventArgs) _
        Handles _TB_Holiday_Year.Leave
        Try
            ' An empty box is rewritten as "0" so that it passes the numeric test and triggers a
            ' holiday reload. Non-numeric text such as "abc" is left in place and no reload
            ' happens.
            If _TB_Holiday_Year.Text = "" Then _TB_Holiday_Year.Text = "0"
            If IsNumeric(_TB_Holiday_Year.Text) = True Then
                _Read_Holid()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _TB_DragEnter( _
        ByVal sender As Object, ByVal e As DragEventArgs _
        ) Handles _TB_Data_Task.DragEnter
        Try
            ' Drops are considered only when the task action combo's selected value is 2. Under
            ' Option Strict Off, a Nothing value converts to 0 and is therefore ignored.
            If CInt(_CbBx_Act_Task.SelectedValue) = 2 Then
                ' URL formats are tested before the file-drop format. When a browser supplies
                ' both, the drop is treated as a URL and _DropURL records that.
                If e.Data.GetDataPresent("UniformResourceLocator") = True OrElse _
                        e.Data.GetDataPresent("UniformResourceLocatorW") = True Then
                    e.Effect = DragDropEffects.Copy
                    _DropURL = True
                ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
                    e.Effect = DragDropEffects.Copy
                    _DropURL = False
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

End Class
