' Loads the selected entry of _TaskList into the task editor on _Form_Opt, and saves edits back.
' It also checks whether a named process is running, loads a default memo, plays a media playlist
' through Windows Media Player objects, and announces messages by speech and popup. Task editing
' uses shared state: _SelTask picks the entry, _WkTaskStrct holds the working record, and
' _Upd_Task persists with _Write_Task and then reloads with _Read_Task. Playback steps through
' _MP3List by _CurPos, and the player's state handler calls _Play_MP3 again when a track ends.
' Every routine catches its exceptions and passes them to _LogOut.
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports WMPLib
Imports System.Data.SQLite
Imports System.Text
Imports System.Windows.Forms
Imports OzCalen

Partial Module Module1
    '*************************************
    '### 変数の宣言 ###
    '*************************************

    'チェックボックスの選択状態確認

    '*************************************
    '### タスク系サブルーチン集 ###
    '*************************************
    Public Sub _Set_Task_Item()

        Dim _CtlName As String
        Dim _Cont() As Control
        Try
            '列挙項目・定数作成
            'Index→_Action()の値

            '行動項目のコンボボックスのアイテムを設定
            Dim _Action As Integer() = {0, 9, 3, 1, 2, 7, 8, 5, 4}
            ' The combobox is filled only once, in the same order as _Action, so position i shows
            ' action code _Action(i). For example, index 2 is "3,メッセージ", which is code 3.
            If _Form_Opt._CbBx_Act_Task.Items.Count = 0 Then
                _Form_Opt._CbBx_Act_Task.AddRange(New Object() {"0,何もしない", "9,アラーム音", "3,メッセージ", "1,MP3", "2,ファイル実行", "7,スリープ", "8,スリープ(復帰)", "5,再起動", "4,シャットダウン"})
            End If

            Dim i, j, k, m, q, v As Integer

            '各項目の初期化
            _Form_Opt._TB_Title_Task.Text = ""
            ' The clearing happens before the selection check below, so an invalid selection still
            ' leaves a blank editor with the data box and folder button greyed out and disabled.
            _Form_Opt._B_Folder_Act_Task.Enabled = False
            _Form_Opt._TB_Data_Task.Enabled = False
            _Form_Opt._TB_Data_Task.Text = ""
            _Form_Opt._TB_Data_Task.BackColor = Color.LightGray
            _Form_Opt._B_Folder_Act_Task.BackColor = Color.LightGray
            _Form_Opt._L_Done.Visible = False

            _Form_Opt._UD_ST_Task.Value = 0
            _Form_Opt._CbBx_Act_Task.SelectedIndex = 0
            _Form_Opt._UD_Resume_Task.IntTime = 0

            '日付ﾁｪｯｸﾎﾞｯｸｽ 全解除
            For i = 1 To 31
                ' Controls.Find searches nested containers too. For i = 5 the name is
                ' "_ChkB_05_Task". If no control matches, _Cont(0) throws, the exception is
                ' logged, and the rest of the load is skipped.
                _CtlName = "_ChkB_" & i.ToString("00") & "_Task"
                _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                DirectCast(_Cont(0), CheckBox).Checked = False
            Next

            '曜日ﾁｪｯｸﾎﾞｯｸｽ 全解除
            For j = 1 To 7
                ' Weekday checkbox names are not zero-padded, e.g. "_ChkB_Y_3_Task".
                _CtlName = "_ChkB_Y_" & j.ToString & "_Task"
                _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                DirectCast(_Cont(0), CheckBox).Checked = False
            Next
            _Form_Opt._ChkB_W1_Task.Checked = False
            _Form_Opt._ChkB_W2_Task.Checked = False
            _Form_Opt._ChkB_W3_Task.Checked = False
            _Form_Opt._ChkB_W4_Task.Checked = False
            _Form_Opt._ChkB_W5_Task.Checked = False

            ' A negative _SelTask, an empty list or an index past the end stops here and leaves
            ' the cleared form.
            If Not (_SelTask >= 0 AndAlso _SelTask <= _TaskList.Count - 1) Then Exit Sub
            _WkTaskStrct = _TaskList.Item(_SelTask)

            _Form_Opt._UD_ST_Task.IntTime = _WkTaskStrct._ST
            If _Form_Opt._UD_ST_Task.Value = 0 Then _Form_Opt._UD_ST_Task.Value = 0.0000001D

            '実行済み,有効・無効のラベル表示
            If _WkTaskStrct._Enable = False Then
                _Form_Opt._L_Done.Text = "無効"
                _Form_Opt._L_Done.Visible = True
            ElseIf _DtChk(Today, _WkTaskStrct) = False Then
                _Form_Opt._L_Done.Text = "該当せず"
                _Form_Opt._L_Done.Visible = True
            ElseIf _WkTaskStrct._Done = True Then
                _Form_Opt._L_Done.Text = "実行済み"
                _Form_Opt._L_Done.Visible = True
            End If

            _Form_Opt._ChkB_Enable_Task.Checked = _WkTaskStrct._Enable
            _Form_Opt._ChkB_Enable_DoW_Task.Checked = _WkTaskStrct._EnbDoW

            '曜日
            For j = 1 To 7
                _CtlName = "_ChkB_Y_" & j.ToString & "_Task"
                _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                ' The weekday and week-number boxes are enabled only when the weekday filter is
                ' on. The day boxes below follow the day filter the same way.
                DirectCast(_Cont(0), CheckBox).Enabled = _WkTaskStrct._EnbDoW
            Next

            For j = 1 To 5
                _CtlName = "_ChkB_W" & j.ToString & "_Task"
                _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                DirectCast(_Cont(0), CheckBox).Enabled = _WkTaskStrct._EnbDoW
            Next

            '日付
            _Form_Opt._ChkB_Enable_Day_Task.Checked = _WkTaskStrct._EnbDays

            For j = 1 To 31
                _CtlName = "_ChkB_" & j.ToString("00") & "_Task"
                _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                DirectCast(_Cont(0), CheckBox).Enabled = _WkTaskStrct._EnbDays
            Next

            '祝日
            _Form_Opt._ChkB_Holiday_Task.Checked = _WkTaskStrct._EnbHoliDay

            '平日
            _Form_Opt._ChkB_Weekday_Task.Checked = _WkTaskStrct._EnbWeekDay

            '月末
            _Form_Opt._ChkB_LastDay_Task.Checked = _WkTaskStrct._EnbLastDay

            ' Array.IndexOf maps the stored code back to a list position. For example, _Act 7
            ' gives index 5 ("7,スリープ"). A code missing from _Action gives -1, which leaves nothing
            ' selected.
            _Form_Opt._CbBx_Act_Task.SelectedIndex = Array.IndexOf(_Action, _WkTaskStrct._Act)
            _Form_Opt._TB_Data_Task.Text = _WkTaskStrct._ActData
            _Form_Opt._TB_Title_Task.Text = _WkTaskStrct._Name
            If _WkTaskStrct._Act = 8 AndAlso _WkTaskStrct._ActData <> "" Then
                ' Action 8 stores its resume time as "HH:mm". "07:30" becomes 730, and times 100
                ' gives IntTime 73000. The data box is then cleared, because the time lives in the
                ' resume control instead.
                _Form_Opt._UD_Resume_Task.IntTime = CType(_WkTaskStrct._ActData.Replace(":", ""), Integer) * 100
                _Form_Opt._TB_Data_Task.Text = ""
            End If

            ' Stored weekdays 1 to 7 are checked only when the weekday filter is enabled. The
            ' week-number list can be Nothing, so it is tested first.
            If _WkTaskStrct._EnbDoW AndAlso _WkTaskStrct._DoW.Count > 0 Then

                For i = 0 To _WkTaskStrct._DoW.Count - 1
                    _CtlName = "_ChkB_Y_" & _WkTaskStrct._DoW.Item(i).ToString & "_Task"
                    _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                    DirectCast(_Cont(0), CheckBox).Checked = True
                Next

                If _WkTaskStrct._DoW_WeekNum IsNot Nothing AndAlso _WkTaskStrct._DoW_WeekNum.Count > 0 Then
                    For j = 0 To _WkTaskStrct._DoW_WeekNum.Count - 1
                        ' Week numbers outside 1 to 5 match no case and are ignored.
                        Select Case _WkTaskStrct._DoW_WeekNum.Item(j)
                            Case 1
                                _Form_Opt._ChkB_W1_Task.Checked = True
                            Case 2
                                _Form_Opt._ChkB_W2_Task.Checked = True
                            Case 3
                                _Form_Opt._ChkB_W3_Task.Checked = True
                            Case 4
                                _Form_Opt._ChkB_W4_Task.Checked = True
                            Case 5
                                _Form_Opt._ChkB_W5_Task.Checked = True
                        End Select
                    Next
                End If

            End If

            ' Day numbers are padded to two digits to match the checkbox names, e.g. 7 becomes
            ' "_ChkB_07_Task".
            If _WkTaskStrct._EnbDays AndAlso _WkTaskStrct._Days IsNot Nothing AndAlso _WkTaskStrct._Days.Count > 0 Then
                For k = 0 To _WkTaskStrct._Days.Count - 1
                    _CtlName = "_ChkB_" & _WkTaskStrct._Days.Item(k).ToString("00") & "_Task"
                    _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                    DirectCast(_Cont(0), CheckBox).Checked = True
                Next
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    Public Sub _Upd_Task()

        Dim _Cont() As Control
        Dim _CtlName As String
        Dim i, j As Integer
        Try

            ' Nothing checks the range here, so an invalid _SelTask throws, and the save is
            ' abandoned after logging.
            _WkTaskStrct = _TaskList.Item(_SelTask)

            _WkTaskStrct._Enable = _Form_Opt._ChkB_Enable_Task.Checked
            _WkTaskStrct._ST = _Form_Opt._UD_ST_Task.IntTime
            _WkTaskStrct._EnbDoW = _Form_Opt._ChkB_Enable_DoW_Task.Checked
            _WkTaskStrct._EnbDays = _Form_Opt._ChkB_Enable_Day_Task.Checked
            _WkTaskStrct._EnbHoliDay = _Form_Opt._ChkB_Holiday_Task.Checked
            _WkTaskStrct._EnbWeekDay = _Form_Opt._ChkB_Weekday_Task.Checked
            _WkTaskStrct._EnbLastDay = _Form_Opt._ChkB_LastDay_Task.Checked
            ' The action code is read from SelectedValue, while _Set_Task_Item selects by index
            ' through _Action. Both must agree for a task to load back with the same action.
            _WkTaskStrct._Act = CType(_Form_Opt._CbBx_Act_Task.SelectedValue, Integer)
            _WkTaskStrct._ActData = _Form_Opt._TB_Data_Task.Text
            _WkTaskStrct._Name = _Form_Opt._TB_Title_Task.Text
            ' This is the reverse of the load: IntTime 73000 \ 100 is 730, and format "00:00"
            ' gives "07:30".
            If _WkTaskStrct._Act = 8 Then _WkTaskStrct._ActData = (_Form_Opt._UD_Resume_Task.IntTime \ 100).ToString("00:00")

            ' Every save clears the executed flag.
            _WkTaskStrct._Done = False

            ''### 日付範囲
            _WkTaskStrct._Days = New List(Of Integer)
            ' The day list is rebuilt from scratch, so a disabled day filter stores an empty list.
            If _WkTaskStrct._EnbDays Then

                For i = 1 To 31
                    _CtlName = "_ChkB_" & i.ToString("00") & "_Task"
                    _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                    If DirectCast(_Cont(0), CheckBox).Checked Then
                        If _WkTaskStrct._Days.Contains(i) = False Then _WkTaskStrct._Days.Add(i)
                    End If
                Next

            End If

            ''### 曜日、週
            '   先に空のList(Of Integer)にし、checkboxのあるものだけを追加する

            _WkTaskStrct._DoW = New List(Of Integer)
            ' _DoW is always replaced, but _DoW_WeekNum is replaced only inside this block. With
            ' the weekday filter off, the previous week numbers are kept.
            If _WkTaskStrct._EnbDoW Then

                For i = 1 To 7
                    _CtlName = "_ChkB_Y_" & i.ToString & "_Task"
                    _Cont = _Form_Opt.Controls.Find(_CtlName, True)
                    If DirectCast(_Cont(0), CheckBox).Checked Then
                        If _WkTaskStrct._DoW.Contains(i) = False Then _WkTaskStrct._DoW.Add(i)
                    End If
                Next

                _WkTaskStrct._DoW_WeekNum = New List(Of Integer)
                If _Form_Opt._ChkB_W1_Task.Checked Then _WkTaskStrct._DoW_WeekNum.Add(1)
                If _Form_Opt._ChkB_W2_Task.Checked Then _WkTaskStrct._DoW_WeekNum.Add(2)
                If _Form_Opt._ChkB_W3_Task.Checked Then _WkTaskStrct._DoW_WeekNum.Add(3)
                If _Form_Opt._ChkB_W4_Task.Checked Then _WkTaskStrct._DoW_WeekNum.Add(4)
                If _Form_Opt._ChkB_W5_Task.Checked Then _WkTaskStrct._DoW_WeekNum.Add(5)

            End If

            ' The edited record is stored back at the selected index before it is written out. The
            ' reload then refreshes the list from what was saved.
            _TaskList.Item(_SelTask) = _WkTaskStrct

            _Write_Task()

            _Read_Task()

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    Public Sub _Add_New_Task()

        Try
            '登録処理の終わりに確定ボタンをクリックする
            _Add_New_Task_Item()

            ' _Upd_Task, called at the end, saves these defaults into whatever entry _SelTask
            ' points to. So _Add_New_Task_Item decides which entry receives them.
            _Form_Opt._ChkB_Enable_Task.Checked = True
            _Form_Opt._UD_ST_Task.IntTime = 0
            _Form_Opt._ChkB_Enable_DoW_Task.Checked = False
            _Form_Opt._ChkB_Enable_Day_Task.Checked = False
            _Form_Opt._ChkB_Holiday_Task.Checked = False
            _Form_Opt._ChkB_Weekday_Task.Checked = False
            _Form_Opt._ChkB_LastDay_Task.Checked = False
            ' Action code 2 is the item listed as "2,ファイル実行".
            _Form_Opt._CbBx_Act_Task.SelectedValue = 2

            _Form_Opt._TB_Data_Task.Text = ""
            _Form_Opt._UD_Resume_Task.IntTime = 0

            '確定ボタン.クリック
            _Upd_Task()

        Catch ex As Exception

            _LogOut(ex)

        End Try

    End Sub

    '*************************************
    '### オプション系サブルーチン集 ###
    '*************************************
    Public Sub _ClkChk() 'OzClockが起動しているかを確認し、_ClkActに設定する
        Try
            Dim _Process() As System.Diagnostics.Process

            ' The name is matched without the ".exe" extension. Any number of matching instances
            ' sets _ClkAct to True.
            _Process = System.Diagnostics.Process.GetProcessesByName("OzClock")

            If _Process.Length > 0 Then
                _ClkAct = True
            Else
                _ClkAct = False
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _Make_DftMemo()
        Dim _ReadData, _StrLine As String
        Try

            _ReadData = ""
            ' The memo file is looked for in the program's startup folder.
            If File.Exists(Application.StartupPath & "\DefaultMemo.txt") Then
                _Form_Opt._TB_DftMemo.Text = _ReadData

                ' Code page 932 is Shift_JIS.
                Using _sr = New StreamReader(Application.StartupPath & "\DefaultMemo.txt", System.Text.Encoding.GetEncoding(932))

                    While _sr.Peek() >= 0
                        ' Each line is trimmed, blank lines are dropped, and each kept line ends
                        ' with CRLF. For example, " a ", "", "b" becomes "a" CRLF "b" CRLF.
                        _StrLine = VB.Trim(_sr.ReadLine)
                        If _StrLine <> "" Then _ReadData &= _StrLine & vbCrLf
                    End While

                End Using
                _Form_Opt._TB_DftMemo.Text = _ReadData
                ' With database version 7, the text is copied into the database and the file is
                ' moved into BackUp with a timestamp in its name. Later starts then find no file
                ' and take the database branch below.
                If _DBVer = 7 Then 'txt->db
                    _Write_DftMemo()
                    System.IO.File.Move(_MyPath & "\DefaultMemo.txt", _MyPath & "\BackUp\DefaultMemo_" & Now.ToString("yyMMdd_HHmmss") & ".txt")
                End If
            Else
                If _DBVer = 7 Then _Read_DftMemo() 'txt->db

            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '*************************************
    '### MP3関連の関数 ###
    '*************************************
    Public Sub _Make_MP3List()

        Dim _Buf, _Extension As String
        Dim _MP3Flag As Boolean
        Dim i As Integer
        Try

            'MP3再生を行わない場合はファイルリストの作成を行わない
            If _AlwMP3 = False Then Exit Sub

            ' Only the top-level files of the folder are listed. A missing folder throws, and the
            ' exception is logged.
            Dim _files As String() = System.IO.Directory.GetFiles(_MP3Folder)
            'リストにファイル名を追加
            For i = 0 To _files.Length - 1

                _Buf = _files(i)
                ' Lower-casing lets ".MP3" or ".Wav" match as well.
                _Extension = IO.Path.GetExtension(_Buf).ToLower '拡張子取得
                If _Extension = ".mp3" OrElse _Extension = ".mid" OrElse _Extension = ".wav" Then
                    _MP3Flag = True
                Else
                    _MP3Flag = False
                End If

                ' Matching files are appended to whatever _MP3List already holds.
                If _MP3Flag = True Then _MP3List.Add(_Buf)
            Next i

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    Public Sub _Play_MP3()

        Try

            ' Nothing happens when playback is disabled or the list is empty.
            If _AlwMP3 = False OrElse _MP3List.Count = 0 Then Exit Sub

            _RqPlay = False
            ' The position advances cyclically. With 3 entries, _CurPos 2 becomes 3 and wraps to
            ' 0.
            _CurPos = _CurPos + 1
            If _CurPos >= _MP3List.Count Then _CurPos = 0 'すべて終わったら初めに戻る

            _Form_Base._B_StopMP3.Enabled = True
            _Form_Base._B_StopMP3.Text = "MP3停止"
            _WMP_MP3.settings.volume = _Volume
            ' Setting URL loads the track. _WMP_MP3_statusChange then reacts to the ready, playing
            ' and ended states.
            _WMP_MP3.URL = _MP3List.Item(_CurPos)

            ' _InMP3 marks that playback is active, and _Stop_MP3 clears it again.
            _InMP3 = True

            _Form_Base._Sts2.Text = Path.GetFileNameWithoutExtension(_MP3List.Item(_CurPos))

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    Public Sub _Stop_MP3()
        Try

            If _AlwMP3 = False Then Exit Sub

            _Form_Base._Sts2.Text = ""

            _Form_Base._B_StopMP3.Enabled = False
            ' Stopping also halts the stop timer, so it cannot fire after a manual stop.
            _Form_Base._Time_MP3Stop.Stop()

            _InMP3 = False
            _WMP_MP3.controls.stop()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _ChgVol()
        Try
            ' A _Volume of 0 or less leaves each player's current volume unchanged. A player that
            ' is Nothing is skipped.
            If _WMP_MP3 IsNot Nothing AndAlso _Volume > 0 Then _WMP_MP3.settings.volume = _Volume
            If _WMP_Notice IsNot Nothing AndAlso _Volume > 0 Then _WMP_Notice.settings.volume = _Volume
            If _WMP_Alarm IsNot Nothing AndAlso _Volume > 0 Then _WMP_Alarm.settings.volume = _Volume
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _WMP_MP3_statusChange()

        Try
            Dim _Time, _Min, _Sec As Integer

            If _WMP_MP3.playState = WMPPlayState.wmppsMediaEnded Then
                ' Starting the next track when one ends keeps the playlist looping until _Stop_MP3
                ' is called.
                _Play_MP3()

            ElseIf _WMP_MP3.playState = WMPPlayState.wmppsReady Then
                ' In the ready state the _Time_MP3Kick timer is started.
                _Form_Base._Time_MP3Kick.Start()

            ElseIf _WMP_MP3.playState = WMPPlayState.wmppsPlaying Then

                ' The duration is in seconds and is rounded to an integer. For example, 215.6
                ' becomes 216 and shows as "3分36秒".
                _Time = CType(_WMP_MP3.currentMedia.duration, Integer)

                _Form_Base._Sts2.Text = Path.GetFileNameWithoutExtension(_MP3List.Item(_CurPos)) & " (" & (_Time \ 60).ToString & "分" & (_Time Mod 60).ToString & "秒)"

            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    '*************************************
    '### メッセージ表示,読み上げ ###
    '*************************************
    Public Sub _WkMsg(ByVal _MsgTxt As String)
        Try
            ' Text may hold a display part and a speech part separated by "|". A bare "|" or blank
            ' text does nothing.
            _MsgTxt = Trim(_MsgTxt)
            If _MsgTxt = "" OrElse _MsgTxt = "|" Then
                Exit Sub
            End If

            If _RqSpeech AndAlso _AlwVoice AndAlso _MsgTxt <> "" Then

                Dim _SpkTxt As String = _MsgTxt
                ' The spoken text runs from the bar onward, bar included, so "会議|かいぎ" speaks
                ' "|かいぎ". Text ending with "|" is spoken whole.
                If _SpkTxt.Contains("|") AndAlso Not _SpkTxt.EndsWith("|") Then
                    _SpkTxt = _SpkTxt.Substring(_SpkTxt.IndexOf("|"))
                End If

                If _SpkTxt <> "" Then
                    _Speech(_SpkTxt)
                End If
            End If

            ' When the window can come back from the tray, it is restored instead of showing a
            ' popup. _RqMini is set and the _Time_2Tray timer is started.
            If _BackFromTray AndAlso _Form_Base.WindowState = FormWindowState.Minimized Then
                _RqMini = True
                _Form_Base._Time_2Tray.Start()
                _Form_Base.WindowState = FormWindowState.Normal
            ElseIf _Form_Base.WindowState = FormWindowState.Minimized Then
                ' No popup is shown while the message window is already open, and none at all if
                ' the main window isn't minimized.
                If _Form_Msg.Visible Then Exit Sub

                ' The popup shows the part before the bar, e.g. "会議". Text starting with "|" is
                ' shown whole.
                If _MsgTxt.Contains("|") AndAlso Not _MsgTxt.StartsWith("|") Then
                    _MsgTxt = _MsgTxt.Substring(0, _MsgTxt.IndexOf("|"))
                End If
                If _MsgTxt <> "" Then
                    _ShowMsg("◇お知らせ◇" & vbCrLf & vbCrLf & "<" & _MsgTxt & ">" & "の時間です")
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _WkMsg(ByVal _WkScd As _ScdStrct, ByVal _TskMsg As String)

        Try
            Dim _Msg As String
            Dim _BgnScd, _NoticeTime As Integer

            _Msg = ""
            ' Speech prefers the schedule comment, then the item reading. Item numbers are
            ' 1-based, hence the - 1.
            If _RqSpeech AndAlso Trim(_WkScd._Comment) <> "" Then
                _Msg = Trim(_WkScd._Comment)
            ElseIf _RqSpeechItem AndAlso _Item.Item(_WkScd._Item - 1)._ItemYomi <> "" Then
                _Msg = Trim(_Item.Item(_WkScd._Item - 1)._ItemYomi)
            End If

            If (_RqSpeech OrElse _RqSpeechItem) AndAlso _AlwVoice Then
                If _TskMsg <> "" Then
                    Dim _SpkTsk As String = _TskMsg
                    ' With a task message, both texts keep only what follows the bar and are
                    ' joined with "､". So "朝会|ちょうかい" and "薬|くすり" speak "ちょうかい､くすり".
                    If _SpkTsk.Contains("|") AndAlso Not _SpkTsk.EndsWith("|") Then
                        _SpkTsk = _SpkTsk.Substring(_SpkTsk.IndexOf("|") + 1)
                    End If

                    If _Msg.Contains("|") AndAlso Not _Msg.EndsWith("|") Then
                        _Msg = _Msg.Substring(_Msg.IndexOf("|") + 1)
                    End If
                    _Msg &= "､" & _SpkTsk

                Else
                    ' Without a task message, the bar itself is kept in the spoken text.
                    If _Msg.Contains("|") AndAlso Not _Msg.EndsWith("|") Then
                        _Msg = _Msg.Substring(_Msg.IndexOf("|"))
                    End If
                End If
                If _Msg <> "" Then _Speech(_Msg)
            End If

            If _BackFromTray AndAlso _Form_Base.WindowState = FormWindowState.Minimized Then
                _RqMini = True
                _Form_Base._Time_2Tray.Start()
                _Form_Base.WindowState = FormWindowState.Normal
            ElseIf _Form_Base.WindowState = FormWindowState.Minimized Then
                If _Form_Msg.Visible Then Exit Sub

                _BgnScd = 0
                _NoticeTime = 0

                ' The popup text starts again from the comment, separately from the spoken text
                ' built above.
                _Msg = Trim(_WkScd._Comment)
                ' Code 6 keeps the comment and records the notice time. Code 3 on start or end
                ' keeps the comment. Otherwise the item name is used, and with none of these no
                ' popup is shown.
                If _RqSpeech AndAlso _WkScd._BgnScd = 6 AndAlso Trim(_WkScd._Comment) <> "" Then
                    _BgnScd = _WkScd._BgnScd
                    _NoticeTime = _WkScd._NoticeTime
                ElseIf _RqSpeech AndAlso (_WkScd._BgnScd = 3 OrElse _WkScd._EndScd = 3) AndAlso Trim(_WkScd._Comment) <> "" Then
                ElseIf _RqSpeechItem AndAlso Trim(_Item.Item(_WkScd._Item - 1)._ItemName) <> "" Then
                    _Msg = Trim(_Item.Item(_WkScd._Item - 1)._ItemName)
                Else
                    Exit Sub
                End If

                ' The popup shows the part before the bar, e.g. "朝会|ちょうかい" shows "朝会".
                If _Msg.Contains("|") AndAlso Not _Msg.EndsWith("|") Then
                    _Msg = _Msg.Substring(0, _Msg.IndexOf("|"))
                End If

                If _TskMsg <> "" Then
                    If _TskMsg.Contains("|") AndAlso Not _TskMsg.EndsWith("|") Then
                        _TskMsg = _TskMsg.Substring(0, _TskMsg.IndexOf("|"))
                    End If
                    _Msg &= "､" & _TskMsg
                End If

                If _Msg <> "" Then
                    ' A notice time turns into a clock time. With NoticeTime 10 at 09:50, the
                    ' popup reads "10:00から<…>".
                    If _BgnScd = 6 AndAlso _NoticeTime <> 0 Then
                        _ShowMsg("◇お知らせ◇" & vbCrLf & vbCrLf & Now.AddMinutes(_NoticeTime).ToString("HH:mm") & "から<" & _Msg & ">")
                    Else
                        _ShowMsg("◇お知らせ◇" & vbCrLf & vbCrLf & "<" & _Msg & ">")
                    End If
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
