' Saves the user settings to a text file, pushes the saved state back into the options form, and
' rebuilds the screens when the selected date or the pane layout changes. _WrtIni writes one
' key=value line per setting, and _SetOpt copies the same module fields into the options form's
' controls. _DtChg resets the entry fields for the newly selected day, then re-reads that day's
' data through other module routines. _ChgDspMode applies the one-pane or two-pane layout and
' reloads the calendar when it becomes visible. The other routines cover holiday and special-day
' files, focus movement, launching files, and suspending redraw.
Imports System.IO
Imports System.Globalization
Imports System.Runtime.InteropServices

Partial Module Module1 '設定出力
    ''' <summary>
    ''' Each layout uses one pair of fonts, created once and swapped into the calendar by
    ''' _ChgDspMode. The two-pane pair (10 pt dates, 8 pt text) is smaller than the one-pane pair
    ''' (12 pt dates, 10 pt text) declared below.
    ''' </summary>
    Private ReadOnly _CalDateFont2P As New Drawing.Font("MS UI Gothic", 10.0F, FontStyle.Bold)
    Private ReadOnly _CalTextFont2P As New Drawing.Font("MS UI Gothic", 8.0F, FontStyle.Bold)
    Private ReadOnly _CalDateFont1P As New Drawing.Font("MS UI Gothic", 12.0F, FontStyle.Bold)
    Private ReadOnly _CalTextFont1P As New Drawing.Font("MS UI Gothic", 10.0F, FontStyle.Bold)

    ''' <summary>
    ''' Overwrites OzScheduler.txt in _MyPath with code page 932 text, so any earlier settings are
    ''' lost. Any exception, including a write failure, is passed to _LogOut and leaves the file as
    ''' far as it got.
    ''' </summary>
    Public Sub _WrtIni()
        Try
            ' Only one day is subtracted, so a value of 2530 is written as 130. A value of 4900 or
            ' more stays above 2400.
            If _AutoDownTime >= 2400 Then _AutoDownTime = _AutoDownTime - 2400

            ' Builds a comma-separated list from _WeekdayList. For the list 1, 3, 5 the loop gives
            ' "1,3,5," and the trailing comma is cut to give "1,3,5". An empty list writes an
            ' empty value.
            Dim _WeekDayStr As String = ""
            For Each _Sun As Integer In _WeekdayList
                _WeekDayStr &= _Sun.ToString & ","
            Next
            If _WeekDayStr = "" OrElse _WeekDayStr.Length <= 1 Then
            Else
                _WeekDayStr = _WeekDayStr.Substring(0, _WeekDayStr.Length - 1)
            End If


            Using _Wrt As New StreamWriter(_MyPath & "\OzScheduler.txt", False, System.Text.Encoding.GetEncoding(932))
                ' When the main form's X is negative, the position kept in _LocX/_LocY is saved
                ' instead of the live position.
                If _Form_Base.Location.X < 0 Then
                    _Wrt.WriteLine("X=" & _LocX.ToString)
                    _Wrt.WriteLine("Y=" & _LocY.ToString)
                Else
                    _Wrt.WriteLine("X=" & _Form_Base.Location.X.ToString)
                    _Wrt.WriteLine("Y=" & _Form_Base.Location.Y.ToString)
                End If
                _Wrt.WriteLine("")
                _Wrt.WriteLine("DB Version=" & _DBVer.ToString)
                _Wrt.WriteLine("DB Place=" & _DBPlace)
                _Wrt.WriteLine("Write SQL=" & _RqOutSQL.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("MP3 Folder=" & _MP3Folder)
                _Wrt.WriteLine("Play Time=" & _PlayTime)
                _Wrt.WriteLine("Volume=" & _Volume.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Alarm Time=" & _AlmTime.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Speech Data=" & _RqSpeech.ToString)
                _Wrt.WriteLine("Speech Item=" & _RqSpeechItem.ToString)
                _Wrt.WriteLine("Voice Volume=" & _VoiceVol.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Force Write Default=" & _RqFrcWrt.ToString)
                _Wrt.WriteLine("No Ask Use Template=" & _RqNoAskTmplt.ToString)
                _Wrt.WriteLine("Start to Tray=" & _RqTray.ToString)
                _Wrt.WriteLine("Back From Tray=" & _BackFromTray.ToString)
                _Wrt.WriteLine("WallPaper=" & _RqWallPaper.ToString)
                _Wrt.WriteLine("WallPaper With Calendar=" & _RqWithCal.ToString)
                _Wrt.WriteLine("Use Icon=" & _RqIcon.ToString)
                _Wrt.WriteLine("Adjust Mode=" & _AlignTime.ToString)
                _Wrt.WriteLine("Chase Split Time=" & _ChaseSplit.ToString)
                _Wrt.WriteLine("Graf Alpha=" & _Alpha.ToString)
                _Wrt.WriteLine("Execute Task on Clock=" & _RqClkExc.ToString)
                _Wrt.WriteLine("Notice Time=" & _RqBell.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Auto Shift=" & _AutoShift.ToString)
                _Wrt.WriteLine("Auto Shift Time=" & _MixTime.ToString)
                _Wrt.WriteLine("Shift Prev Day=" & _FrcShiftPrv.ToString)
                _Wrt.WriteLine("Shift Next Day=" & _FrcShiftNxt.ToString)
                _Wrt.WriteLine("Chase Mode=" & _RqChase.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Drop Pic Copy=" & _RqCopy.ToString)
                _Wrt.WriteLine("Drop Pic Link=" & _RqLink.ToString)
                _Wrt.WriteLine("Drop Pic Ask=" & _RqAsk.ToString)
                _Wrt.WriteLine("Pic Right Pain=" & _RqPicRPain.ToString)
                _Wrt.WriteLine("")
                ' The pane choices are read straight from the option form's radio buttons, not
                ' from the _Rq*2P/_Rq*1P fields that _ChgDspMode uses, so the file reflects what
                ' the form shows at save time.
                _Wrt.WriteLine("2Pain=" & _Form_Opt._RB_2P.Checked.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Graf at 2Pain=" & _Form_Opt._RB_Graf2P.Checked.ToString)
                _Wrt.WriteLine("Opt at 2Pain=" & _Form_Opt._RB_Opt2P.Checked.ToString)
                _Wrt.WriteLine("Calendar at 2Pain=" & _Form_Opt._RB_Cal2P.Checked.ToString)
                _Wrt.WriteLine("List at 2Pain=" & _Form_Opt._RB_List2P.Checked.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Graf at 1Pain=" & _Form_Opt._RB_Graf1P.Checked.ToString)
                _Wrt.WriteLine("Opt at 1Pain=" & _Form_Opt._RB_Opt1P.Checked.ToString)
                _Wrt.WriteLine("Calendar at 1Pain=" & _Form_Opt._RB_Cal1P.Checked.ToString)
                _Wrt.WriteLine("List at 1Pain=" & _Form_Opt._RB_List1P.Checked.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Japanese Calendar=" & _JCal.ToString)
                _Wrt.WriteLine("Japanese Day Of Week=" & _JHdr.ToString)
                _Wrt.WriteLine("Sunday Start=" & _SunStr.ToString)
                ' Colors are stored as signed 32-bit ARGB integers from ToArgb, so a reader must
                ' rebuild them with Color.FromArgb.
                _Wrt.WriteLine("Calendar Header Back Color=" & _CalHdrBCol.ToArgb.ToString)
                _Wrt.WriteLine("Calendar Header Fore Color=" & _CalHdrFCol.ToArgb.ToString)
                _Wrt.WriteLine("Calendar Opacity=" & _CalOpa.ToString)
                _Wrt.WriteLine("")
                _Wrt.WriteLine("Week Start=" & _StartOfWeek.ToString)
                _Wrt.WriteLine("Weekday=" & _WeekDayStr)
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the graph form to an empty new-entry state for _SelDt, refreshes the day's data, then
    ''' works out whether the day is a holiday. The calendar's ActiveDate and the main window title
    ''' are also updated to match the date.
    ''' </summary>
    Public Sub _DtChg()
        Try
            ' The Japanese calendar is attached only to this local culture, so only the era-year
            ' label uses it. The other ToString calls use the current culture.
            Dim _WaDt = New CultureInfo("ja-jp", True)
            _WaDt.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
            If _JCal Then
                ' "gg" gives the era name and only its first character is kept, followed by the
                ' two-digit era year, so era year 5 shows as the era's first character plus "05年".
                _Form_Graf._L_Year.Text = _SelDt.ToString("gg", _WaDt).Substring(0, 1) & _SelDt.ToString("yy年", _WaDt)
            Else
                _Form_Graf._L_Year.Text = _SelDt.ToString("yyyy年")
            End If

            _Form_Graf._L_DateDisp.Text = _SelDt.ToString("MM月dd日")
            _Form_Graf._L_WkDDisp.Text = "(" & _SelDt.ToString("ddd") & ")"
            _Form_Cal._Cal.ActiveDate = _SelDt
            _Form_Base.Text = _VerStr & " < " & _SelDt.ToString("MM月dd日") & " >"

            ' _CurZn of -1 and the button states leave the form in "add" mode: Add is on, while
            ' Update, Delete and the preset/resume spinners are off until an item is selected.
            _CurZn = -1
            _Form_Graf._B_Add.Enabled = True
            _Form_Graf._B_Upd.Enabled = False
            _Form_Graf._B_Del.Enabled = False
            _Form_Graf._UD_Preset.Enabled = False
            _Form_Graf._UD_Resume.Enabled = False
            _Form_Graf._B_ActFile_Start.Enabled = True
            _Form_Graf._B_ActFile_End.Enabled = False
            _Form_Graf._CbBx_Act_Start.SelectedIndex = 0
            _Form_Graf._CbBx_Act_End.SelectedIndex = 0
            _Form_Graf._CbBx_Act_Start.Tag = ""
            _Form_Graf._CbBx_Act_End.Tag = ""
            _Form_Graf._UD_StartTime.IntTime = 0
            ' Start and end times are cleared both as an integer (0) and as a fixed placeholder
            ' date string in Tag.
            _Form_Graf._UD_StartTime.Tag = "1900/01/01 00:00:00"
            _Form_Graf._UD_EndTime.IntTime = 0
            _Form_Graf._UD_EndTime.Tag = "1900/01/01 00:00:00"
            _Form_Graf._TB_Comment.Text = ""
            _Form_Graf._UD_Preset.Value = 0
            _Form_Graf._UD_Resume.IntTime = 0
            _Form_Graf._B_ActFile_Start.Tag = ""
            _Form_Graf._B_ActFile_End.Tag = ""
            _Form_Graf._TT_Graf.SetToolTip(_Form_Graf._B_ActFile_Start, "")
            _Form_Graf._TT_Graf.SetToolTip(_Form_Graf._B_ActFile_End, "")

            _Form_Graf._TglB_Chase.Visible = False
            ' Chase mode is offered only for today. For any other date the toggle is hidden and
            ' unchecked, and _RqChase is cleared, so _WrtIni saves it as False.
            If _SelDt = Today Then
                _Form_Graf._TglB_Chase.Visible = True
            Else
                _Form_Graf._TglB_Chase.Visible = False
                _Form_Graf._TglB_Chase.Checked = False
                _RqChase = False
            End If

            ' _ShiftChk runs first so the previous/next-day labels match _SelDt before the
            ' schedule and memo are read.
            _ShiftChk()
            _ChkPrv()
            _ReadScd()
            _ReadMemo()

            ' A day with no blocks has none selected.
            If _ScdCnt = 0 Then
                _SelIdx = -1
            Else
                _SelIdx = 0
            End If
            _ItemSel(_SelIdx)

            ' The date is matched as an eight-digit year-month-day integer against _HolidayList.
            ' Sundays are always holidays, while Saturdays count only when listed.
            If _SelDt.DayOfWeek <> DayOfWeek.Sunday AndAlso Not _HolidayList.Contains(CInt(_SelDt.ToString("yyyyMMdd"))) Then
                _IsHoliDay = False
            Else
                _IsHoliDay = True
            End If

            _ModeReset()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies module settings into the options form, then rebuilds the default memo and the
    ''' calendar.
    ''' </summary>
    Public Sub _SetOpt()
        Try
            ' _OnSet stays True for the whole time the controls are being filled.
            _OnSet = True
            ' The comment-read and item-read boxes are enabled only when _AlwVoice is set, but
            ' their Checked values are still loaded below either way.
            If _AlwVoice Then
                _Form_Opt._ChkB_CommentRead.Enabled = True
                _Form_Opt._ChkB_ItemRead.Enabled = True
            Else
                _Form_Opt._ChkB_CommentRead.Enabled = False
                _Form_Opt._ChkB_ItemRead.Enabled = False
            End If

            If _AutoShift Then
                _Form_Opt._UD_MixTime.Enabled = True
            Else
                _Form_Opt._UD_MixTime.Enabled = False
            End If


            _Form_Opt._B_BCol_Cal.BackColor = _CalHdrBCol
            _Form_Opt._B_FCol_Cal.BackColor = _CalHdrFCol
            ' Each color button shows the other color as its text color, so the header's back and
            ' fore pair stays visible on both buttons.
            _Form_Opt._B_BCol_Cal.ForeColor = _CalHdrFCol
            _Form_Opt._B_FCol_Cal.ForeColor = _CalHdrBCol


            _Form_Opt._ChkB_FrcDft.Checked = _RqFrcWrt
            _Form_Opt._ChkB_CommentRead.Checked = _RqSpeech
            _Form_Opt._ChkB_ItemRead.Checked = _RqSpeechItem
            _Form_Opt._ChkB_AutoShift.Checked = _AutoShift
            _Form_Opt._ChkB_NoAsk.Checked = _RqNoAskTmplt
            _Form_Opt._ChkB_BackFromTray.Checked = _BackFromTray
            _Form_Opt._ChkB_WallPaper.Checked = _RqWallPaper
            _Form_Opt._ChkB_WithCal.Checked = _RqWithCal
            _Form_Opt._ChkB_ItemIcon.Checked = _RqIcon
            _Form_Opt._ChkB_JCal.Checked = _JCal
            _Form_Opt._ChkB_JHdr.Checked = _JHdr
            _Form_Opt._ChkB_SunStr.Checked = _SunStr
            _Form_Opt._ChkB_NoticeTime.Checked = _RqBell
            _Form_Opt._ChkB_TrayStart.Checked = _RqTray
            _Form_Opt._ChkB_ExcClk.Checked = _RqClkExc
            _Form_Opt._ChkB_RPain.Checked = _RqPicRPain
            _Form_Opt._ChkB_OutSQL.Checked = _RqOutSQL
            ' SQL output can be toggled only when _DBVer is 7 or higher; at 6 or below the saved
            ' value is shown but locked.
            If _DBVer > 6 Then
                _Form_Opt._ChkB_OutSQL.Enabled = True
            Else
                _Form_Opt._ChkB_OutSQL.Enabled = False
            End If

            ' Weekday numbers follow DayOfWeek, where 0 is Sunday and 6 is Saturday, and each box
            ' is checked only if its number is in _WeekdayList.
            If _WeekdayList.Contains(0) Then
                _Form_Opt._ChkB_BaseWeekday_Task_Sun.Checked = True
            Else
                _Form_Opt._ChkB_BaseWeekday_Task_Sun.Checked = False
            End If

            If _WeekdayList.Contains(1) Then
                _Form_Opt._ChkB_BaseWeekday_Task_Mon.Checked = True
            Else
                _Form_Opt._ChkB_BaseWeekday_Task_Mon.Checked = False
            End If

            If _WeekdayList.Contains(2) Then
                _Form_Opt._ChkB_BaseWeekday_Task_Tue.Checked = True
            Else
                _Form_Opt._ChkB_BaseWeekday_Task_Tue.Checked = False
            End If

            If _WeekdayList.Contains(3) Then
                _Form_Opt._ChkB_BaseWeekday_Task_Wed.Checked = True
            Else
                _Form_Opt._ChkB_BaseWeekday_Task_Wed.Checked = False
            End If

            If _WeekdayList.Contains(4) Then
                _Form_Opt._ChkB_BaseWeekday_Task_Thu.Checked = True
            Else
                _Form_Opt._ChkB_BaseWeekday_Task_Thu.Checked = False
            End If

            If _WeekdayList.Contains(5) Then
                _Form_Opt._ChkB_BaseWeekday_Task_Fri.Checked = True
            Else
                _Form_Opt._ChkB_BaseWeekday_Task_Fri.Checked = False
            End If

            If _WeekdayList.Contains(6) Then
                _Form_Opt._ChkB_BaseWeekday_Task_Sat.Checked = True
            Else
                _Form_Opt._ChkB_BaseWeekday_Task_Sat.Checked = False
            End If

            _Form_Opt._RB_Copy.Checked = _RqCopy
            _Form_Opt._RB_Link.Checked = _RqLink
            _Form_Opt._RB_Ask.Checked = _RqAsk

            ' A _StartOfWeek outside 0 to 6 leaves every start-of-week radio button as it was.
            Select Case _StartOfWeek
                Case 0
                    _Form_Opt._RB_BaseWeekday_Task_Sun.Checked = True
                Case 1
                    _Form_Opt._RB_BaseWeekday_Task_Mon.Checked = True
                Case 2
                    _Form_Opt._RB_BaseWeekday_Task_Tue.Checked = True
                Case 3
                    _Form_Opt._RB_BaseWeekday_Task_Wed.Checked = True
                Case 4
                    _Form_Opt._RB_BaseWeekday_Task_Thu.Checked = True
                Case 5
                    _Form_Opt._RB_BaseWeekday_Task_Fri.Checked = True
                Case 6
                    _Form_Opt._RB_BaseWeekday_Task_Sat.Checked = True
            End Select
            ' Voice volume can be changed only while at least one speech option is on.
            If _RqSpeech OrElse _RqSpeechItem Then
                _Form_Opt._UD_VoiceVol.Enabled = True
            Else
                _Form_Opt._UD_VoiceVol.Enabled = False
            End If

            _Form_Opt._TB_MP3Folder.Text = _MP3Folder
            _Form_Opt._TB_DBPlace.Text = _DBPlace

            _Form_Opt._UD_PlayTime.Value = _PlayTime
            _Form_Opt._UD_AlmTime.Value = _AlmTime
            _Form_Opt._UD_Vol.Value = _Volume
            _Form_Opt._UD_VoiceVol.Value = _VoiceVol
            _Form_Opt._UD_MixTime.Value = _MixTime
            _Form_Opt._UD_ChsTime.Value = _ChaseSplit
            _Form_Opt._UD_Alpha.Value = _Alpha
            _Form_Opt._UD_CalOpa.Value = _CalOpa

            ' Only 0, 5, 10, 15, 20 and 30 select an alignment button; any other _AlignTime leaves
            ' the current selection unchanged.
            Select Case _AlignTime
                Case 0
                    _Form_Opt._RB_None.Checked = True
                Case 5
                    _Form_Opt._RB_E5.Checked = True
                Case 10
                    _Form_Opt._RB_E10.Checked = True
                Case 15
                    _Form_Opt._RB_E15.Checked = True
                Case 20
                    _Form_Opt._RB_E20.Checked = True
                Case 30
                    _Form_Opt._RB_E30.Checked = True
            End Select
            _Make_DftMemo()
            _Make_Cal()
        Catch ex As Exception
            _LogOut(ex)
        Finally
            ' Cleared in Finally, so it is reset even after an exception.
            _OnSet = False
        End Try
    End Sub

    ''' <summary>
    ''' Applies the one-pane or two-pane layout from the _Rq*2P/_Rq*1P flags, marks the matching
    ''' toggle buttons, and reloads the calendar when it has just become visible.
    ''' </summary>
    Public Sub _ChgDspMode()
        Try
            ' Re-entry guard: a call made while a previous one is still running returns at once.
            ' _DMCNop is cleared in Finally so a failure cannot leave it stuck.
            If _DMCNop Then
                Exit Sub
            Else
                _DMCNop = True
            End If

            ' All four views are hidden and every toggle is reset to the default color first, so
            ' only the views chosen below end up visible and highlighted.
            _Form_Graf.Visible = False
            _Form_Opt.Visible = False
            _Form_Cal.Visible = False
            _Form_List.Visible = False
            _Form_Base._TgrB_Graf.BackColor = SystemColors.Control
            _Form_Base._TgrB_List.BackColor = SystemColors.Control
            _Form_Base._TgrB_Opt.BackColor = SystemColors.Control
            _Form_Base._TgrB_Cal.BackColor = SystemColors.Control

            ' Two-pane mode uses the wide window with both splitter panels open.
            If _Rq2Pain Then
                _Form_Base.Size = New Size(1050, 555)
                _Form_Base._SC_Base.Panel1Collapsed = False
                _Form_Base._SC_Base.Panel2Collapsed = False
                If _RqGraf2P Then _Form_Graf.Visible = True
                If _RqOpt2P Then _Form_Opt.Visible = True
                If _RqCal2P Then _Form_Cal.Visible = True
                If _RqList2P Then _Form_List.Visible = True
                _Form_Cal._Cal.DateFont = _CalDateFont2P
                _Form_Cal._Cal.TextFont = _CalTextFont2P
                _Form_Base._B_2Pain.Text = "1ペイン"

                _Form_Base._TgrB_Graf.Checked = _RqGraf2P
                _Form_Base._TgrB_Opt.Checked = _RqOpt2P
                _Form_Base._TgrB_Cal.Checked = _RqCal2P
                _Form_Base._TgrB_List.Checked = _RqList2P

                _Form_Base._TgrB_Cal.ForeColor = Color.FromArgb(0, 64, 0)
                _Form_Base._TgrB_List.ForeColor = Color.FromArgb(0, 64, 0)

            Else
                _Form_Base.Size = New Size(624, 555)

                ' In one-pane mode the first panel is kept when the graph or options view is
                ' requested; otherwise only the second panel is kept.
                If _RqGraf1P OrElse _RqOpt1P Then
                    _Form_Base._SC_Base.Panel1Collapsed = False
                    _Form_Base._SC_Base.Panel2Collapsed = True
                Else
                    _Form_Base._SC_Base.Panel1Collapsed = True
                    _Form_Base._SC_Base.Panel2Collapsed = False
                End If
                If _RqGraf1P Then _Form_Graf.Visible = True
                If _RqOpt1P Then _Form_Opt.Visible = True
                If _RqCal1P Then _Form_Cal.Visible = True
                If _RqList1P Then _Form_List.Visible = True
                _Form_Cal._Cal.DateFont = _CalDateFont1P
                _Form_Cal._Cal.TextFont = _CalTextFont1P
                _Form_Base._B_2Pain.Text = "2ペイン"

                _Form_Base._TgrB_Graf.Checked = _RqGraf1P
                _Form_Base._TgrB_Opt.Checked = _RqOpt1P
                _Form_Base._TgrB_Cal.Checked = _RqCal1P
                _Form_Base._TgrB_List.Checked = _RqList1P

                _Form_Base._TgrB_Cal.ForeColor = Color.Blue
                _Form_Base._TgrB_List.ForeColor = Color.Blue

            End If

            If _Form_Base._TgrB_Graf.Checked Then
                _Form_Base._TgrB_Graf.BackColor = Color.Cyan
            End If

            If _Form_Base._TgrB_Opt.Checked Then
                _Form_Base._TgrB_Opt.BackColor = Color.Cyan
            End If

            If _Form_Base._TgrB_Cal.Checked Then
                _Form_Base._TgrB_Cal.BackColor = Color.Cyan
            End If

            If _Form_Base._TgrB_List.Checked Then
                _Form_Base._TgrB_List.BackColor = Color.Cyan
            End If

            ' The reload happens only on the change from hidden to visible, tracked by _PrvCalVis,
            ' not on every call while the calendar stays shown.
            If _Form_Cal.Visible AndAlso Not _PrvCalVis Then
                _SelDtBack = _SelDt
                ' StartYM is a six-digit value made of the four year digits followed by the two
                ' month digits.
                _Form_Cal._Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month
                _DtChg()
                _ReadMonth(True)
                ' _SelDtBack was taken before _DtChg and _ReadMonth ran, so the calendar finishes
                ' on the date that was selected before the reload.
                _Form_Cal._Cal.ActiveDate = _SelDtBack
            End If

            _PrvCalVis = _Form_Cal.Visible
            _Form_Base._Sts.Text = ""

        Catch ex As Exception
            _LogOut(ex)
        Finally
            _DMCNop = False
        End Try
    End Sub
    ''' <summary>
    ''' Loads Holiday.txt and Specialday.txt from the program folder, fills the two option text
    ''' boxes, and adds the selected month's special days to the calendar. A missing file is
    ''' skipped.
    ''' </summary>
    Public Sub _Make_Cal()
        Dim _DspTxt As String
        Dim _DspDt As Date
        Dim _DspDay As Integer
        Dim _SplD As String
        Dim _ShkLine As String
        Dim _HolDt As String


        Try
            _HolDt = ""
            _NoDispHoliday = ""
            _SplD = ""
            If File.Exists(Application.StartupPath & "\Holiday.txt") Then
                Using _Rd As New StreamReader(Application.StartupPath & "\Holiday.txt", System.Text.Encoding.GetEncoding(932))
                    Do Until _Rd.Peek() = -1
                        _DspTxt = Trim(_Rd.ReadLine)
                        If _DspTxt <> "" Then
                            ' The year comes from the first four characters and is compared with
                            ' today's year, not _SelDt's. Other years go to _NoDispHoliday instead
                            ' of the text box. A blank line is skipped, but a line too short or
                            ' not numeric throws, which ends the method before either text box is
                            ' filled.
                            If CInt(_DspTxt.Substring(0, 4)) = Today.Year Then
                                _HolDt &= _DspTxt & vbCrLf
                            Else
                                _NoDispHoliday &= _DspTxt & vbCrLf
                            End If
                        End If

                    Loop
                End Using
            End If

            If File.Exists(Application.StartupPath & "\Specialday.txt") Then
                Using _Rd As New StreamReader(Application.StartupPath & "\Specialday.txt", System.Text.Encoding.GetEncoding(932))
                    Do Until _Rd.Peek() = -1
                        _DspTxt = Trim(_Rd.ReadLine)
                        If Trim(_DspTxt) = "" Then Continue Do
                        ' Every non-blank line, whatever its month, is kept for the options text
                        ' box. Only lines for _SelDt's month reach the calendar.
                        _SplD &= _DspTxt & vbCrLf
                        ' The month is read from columns 0-1 and the day from columns 3-4. Despite
                        ' its name, _DspDay holds the month.
                        _DspDay = CInt(_DspTxt.Substring(0, 2))
                        If _DspDay = _SelDt.Month AndAlso CInt(_DspTxt.Substring(3, 2)) <= Date.DaysInMonth(_SelDt.Year, _SelDt.Month) Then
                            ' The day comes from columns 3-4 and the year and month from _SelDt,
                            ' so an entry shows in every year; a day that month lacks is
                            ' skipped.
                            _DspDt = DateValue(_SelDt.ToString("yyyy/MM") & "/" & _DspTxt.Substring(3, 2))
                            ' The calendar text starts at column 6 and is cut at the first "|", so
                            ' anything after the bar is not shown.
                            _ShkLine = Trim(_DspTxt.Substring(6))
                            If _DspTxt.Contains("|") AndAlso _DspTxt.IndexOf("|") > 0 Then
                                _ShkLine = _ShkLine.Substring(0, _ShkLine.IndexOf("|"))
                            End If
                            _Form_Cal._Cal.AppendText(_DspDt, _ShkLine, True)
                        End If
                    Loop
                End Using
            End If
            _Form_Opt._TB_HoliD.Text = _HolDt
            _Form_Opt._TB_SplD.Text = _SplD
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Moves focus to the next control in the main form's tab order after _StartObj. Labels, hidden
    ''' controls and controls with TabStop off are skipped.
    ''' </summary>
    Public Sub _SkipNext(ByVal _StartObj As Control)
        Dim _Obj As Control
        Dim _Nm As String
        Try
            If _StartObj Is Nothing Then
                Exit Sub
            End If
            _Obj = _Form_Base.GetNextControl(_StartObj, True)
            If _Obj Is Nothing Then
                Exit Sub
            End If
            Do
                ' A control whose type name begins with "STATUS", such as a StatusStrip, ends the
                ' search without moving focus.
                _Nm = _Obj.GetType.Name.ToUpper()
                If _Nm.StartsWith("STATUS") Then
                    Exit Do
                End If
                If _Nm <> "LABEL" AndAlso _Obj.Visible AndAlso _Obj.TabStop Then
                    _Obj.Focus()
                    Exit Do
                End If
                _Obj = _Form_Base.GetNextControl(_Obj, True)
            Loop
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether today's view is shifted to the previous or next day and shows the matching
    ''' labels.
    ''' </summary>
    Public Sub _ShiftChk()
        Try
            _ShiftedPrv = False
            _ShiftedNxt = False
            ' An automatic shift happens only for today with auto shift on and neither forced
            ' shift set. Both flags are cleared first, so any other date ends unshifted.
            If _AutoShift AndAlso _SelDt = Today AndAlso _FrcShiftPrv = False AndAlso _FrcShiftNxt = False Then
                ' With _MixTime 3, hours 0 to 2 set the previous-day shift and hours 21 to 23 (24
                ' - 3 = 21) set the next-day shift.
                If Now.Hour < _MixTime Then
                    _ShiftedPrv = True
                End If
                If Now.Hour >= 24 - _MixTime Then
                    _ShiftedNxt = True
                End If
            End If

            ' A label shows for either an automatic or a forced shift.
            If _ShiftedPrv OrElse _FrcShiftPrv Then
                _Form_Graf._L_PrevDay.Visible = True
            Else
                _Form_Graf._L_PrevDay.Visible = False
            End If

            If _ShiftedNxt OrElse _FrcShiftNxt Then
                _Form_Graf._L_NextDay.Visible = True
            Else
                _Form_Graf._L_NextDay.Visible = False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs _Graf and sends any exception to _LogOut instead of passing it to the caller.
    ''' </summary>
    Public Sub _ModeReset()
        Try
            _Graf()
        Catch ex As Exception
            _LogOut(ex)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Starts a file or URL. An empty string does nothing, and a value not starting with "http"
    ''' must name an existing file.
    ''' </summary>
    Public Sub _ExcPgm(ByVal _Pgm As String)
        Dim _Prs As Process = Nothing
        Try
            _Prs = New Process()
            If _Pgm = "" Then
                Exit Sub
            End If

            If Not _Pgm.ToLower.StartsWith("http") AndAlso Not File.Exists(_Pgm) Then
                Exit Sub
            End If

            _Prs.StartInfo.FileName = _Pgm
            _Prs.StartInfo.Arguments = ""

            _Prs.Start()
            ' The status text is set only after Start returns without throwing.
            _Form_Base._Sts.Text = "ファイルを実行しました"
        Catch ex As Exception
            _LogOut(ex)
            Exit Sub
        Finally
            ' Disposing the Process object frees only this process handle; the started program
            ' keeps running.
            If _Prs IsNot Nothing Then _Prs.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sends WM_SETREDRAW with wParam zero to the control's window, which stops it from repainting
    ''' until redraw is turned back on. Reading control.Handle creates the handle if it does not
    ''' exist yet.
    ''' </summary>
    Public Sub BeginControlUpdate(ByVal control As Control)
        Dim msgSuspendUpdate As New HandleRef(control, control.Handle)
        SendMessage(msgSuspendUpdate, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub
End Module
