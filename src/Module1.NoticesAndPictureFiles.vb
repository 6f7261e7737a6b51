' Handles the program's notices and dropped picture files: a message popup, spoken announcements
' through AquesTalk with the waveOut volume set first, a time chime and a looping alarm on Windows
' Media Player objects, and images dropped onto the clock face, a schedule entry or the whole day.
' Dropped images become the clock background, or are copied or linked into a per-day Photos\yyMMdd
' folder under names built from the schedule's start time. Every drop that stores a file, and
' every removal, ends with the same refresh order: _MakScdList, _ReadMonth(False), _Graf,
' _PreView(True, False). All routines share module-level flags and objects (_RqAsk, _RqCopy,
' _RqLink, _Scd, _SelDt, _MyPath, the players and forms), and each one logs its exceptions through
' _LogOut instead of raising them.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Serialization
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Math
Imports IWshRuntimeLibrary
Imports WMPLib

Partial Module Module1
    '-------------------------

    '*******************************************************************
    '機能      :   メッセージ表示
    '引数      :   _Msg=メッセージ
    '戻り値    :   無し
    '機能説明  :   当該サブルーチンで指定されたメッセージを表示する。
    '*******************************************************************
    Public Sub _ShowMsg(ByVal _Msg As String)
        Try
            ' The label text is set before Show, so the form appears with the new message; the
            ' base form's _Time_2Tray timer is started on every call.
            _Form_Msg._L_Bln.Text = _Msg
            _Form_Msg.Show()
            _Form_Base._Time_2Tray.Start()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '*******************************************************************
    '機能      :   音声発信
    '引数      :   _Data=発信文字列
    '戻り値    :   無し
    '機能説明  :   当該サブルーチンでAquesTalkにて音声発信を行なう。
    '*******************************************************************
    Public Sub _Speech(ByVal _Data As String)
        ' Speaks only when voice is allowed and at least one speech request flag is on; blank or
        ' whitespace-only text returns before any conversion.
        Try
            '音声指示確認
            If _AlwVoice = True AndAlso (_RqSpeech = True OrElse _RqSpeechItem = True) AndAlso Trim(_Data) <> "" Then
            Else
                Exit Sub
            End If
            ' Widening turns half-width letters, digits and symbols into full-width ones, so the
            ' spelling tables below need only full-width keys; lower-casing then folds full-width
            ' capitals, so "Ａ" and "ａ" share one entry.
            _Data = StrConv(_Data, VbStrConv.Wide).ToLower
            ' Hyphens are dropped before the digit scan, so "０３－１２" ends up as the single number
            ' 0312 rather than two numbers.
            _Data = _Data.Replace("－", "")
            ' Digits go back to ASCII so the scan below can match them against _NumStr and the NUM
            ' tags carry ASCII digits.
            _Data = _Data.Replace("１", "1")
            _Data = _Data.Replace("２", "2")
            _Data = _Data.Replace("３", "3")
            _Data = _Data.Replace("４", "4")
            _Data = _Data.Replace("５", "5")
            _Data = _Data.Replace("６", "6")
            _Data = _Data.Replace("７", "7")
            _Data = _Data.Replace("８", "8")
            _Data = _Data.Replace("９", "9")
            _Data = _Data.Replace("０", "0")
            ' Only ASCII digits count; the tag text "<NUM VAL=" contains none, so a finished tag
            ' is never rescanned as a number.
            Dim _NumStr() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
            '数字検索ループ
            Dim _Flg_Qt As Boolean
            Dim _Flg_Num As Boolean
            Dim _Start_Num As Integer
            Dim _End_Num As Integer
            Dim _Next_Pos As Integer
            Dim _Vart3 As String
            Dim _Chk_Char As String
            Dim _V1 As String
            Dim _V2 As String
            Dim _V3 As String
            ' Each pass scans from _Next_Pos, wraps the first complete digit run it finds in a NUM
            ' tag and starts over after it. Example: "3じ5ふん" becomes "<NUM VAL=3>じ5ふん", then
            ' resumes at index 11 and becomes "<NUM VAL=3>じ<NUM VAL=5>ふん".
            Do
                For _X As Integer = _Next_Pos To _Data.Length - 1
                    _Chk_Char = _Data.Substring(_X, 1)
                    If _Flg_Num = False AndAlso Array.IndexOf(_NumStr, _Chk_Char) > -1 Then
                        _Flg_Num = True
                        _Start_Num = _X
                    ElseIf _Flg_Num = True AndAlso Array.IndexOf(_NumStr, _Chk_Char) = -1 Then
                        ' A non-digit right after a run closes it; the text is rebuilt as prefix,
                        ' tag holding the run, and the remainder.
                        _End_Num = _X
                        _V1 = _Data.Substring(0, _Start_Num)
                        _V2 = _Data.Substring(_Start_Num, _End_Num - _Start_Num)
                        _V3 = _Data.Substring(_End_Num)
                        _Vart3 = _V1 & "<NUM VAL=" & _V2 & ">" & _V3
                        _Data = _Vart3
                        ' The tag adds 10 characters ("<NUM VAL=" is 9, ">" is 1), so _End_Num +
                        ' 10 lands on the character that ended the digit run, just past the
                        ' closing ">". Example: "ab12c" becomes "ab<NUM VAL=12>c"; _End_Num was 4
                        ' and the scan resumes at 14, the "c".
                        _Next_Pos = _End_Num + 10
                        _Flg_Num = False
                        Exit For
                    ElseIf _X = _Data.Length - 1 Then
                        ' Reaching the last character without closing a run ends the outer loop; a
                        ' run still open at that point is closed by the block below.
                        _Flg_Qt = True
                    Else
                    End If
                Next
                '改行内数字チェック
                If _Flg_Num = True Then
                    ' A run that reaches the end of the text gets its closing ">" at the very end,
                    ' e.g. "ab12" becomes "ab<NUM VAL=12>". This also covers a single final digit,
                    ' which starts a run without setting _Flg_Qt inside the For.
                    _V1 = _Data.Substring(0, _Start_Num)
                    _V2 = _Data.Substring(_Start_Num, _Data.Length - _Start_Num)
                    _Vart3 = _V1 & "<NUM VAL=" & _V2 & ">"
                    _Data = _Vart3
                    _Flg_Qt = True
                End If
            Loop Until _Flg_Qt = True

            '英数字を英で読み方を発信
            '無効にする場合は英数が全角になる前に発信してください。
            _Data = _Data.Replace("ａ", "えい")
            ' Letters are spelled out in kana. The ASCII letters inside the NUM tags are
            ' untouched, because every key here is full-width.
            _Data = _Data.Replace("ｂ", "びい")
            _Data = _Data.Replace("ｃ", "しい")
            _Data = _Data.Replace("ｄ", "でい")
            _Data = _Data.Replace("ｅ", "いい")
            _Data = _Data.Replace("ｆ", "えふ")
            _Data = _Data.Replace("ｇ", "じい")
            _Data = _Data.Replace("ｈ", "えいち")
            _Data = _Data.Replace("ｉ", "あい")
            _Data = _Data.Replace("ｊ", "じぇい")
            _Data = _Data.Replace("ｋ", "けい")
            _Data = _Data.Replace("ｌ", "える")
            _Data = _Data.Replace("ｍ", "えむ")
            _Data = _Data.Replace("ｎ", "えぬ")
            _Data = _Data.Replace("ｏ", "おお")
            _Data = _Data.Replace("ｐ", "ぴい")
            _Data = _Data.Replace("ｑ", "きゅう")
            _Data = _Data.Replace("ｒ", "あある")
            _Data = _Data.Replace("ｓ", "えす")
            _Data = _Data.Replace("ｔ", "てい")
            _Data = _Data.Replace("ｕ", "ゆう")
            _Data = _Data.Replace("ｖ", "ぶい")
            _Data = _Data.Replace("ｗ", "だぶりゅう")
            _Data = _Data.Replace("ｘ", "えっくす")
            _Data = _Data.Replace("ｙ", "わい")
            _Data = _Data.Replace("ｚ", "ぜっと")
            ' Symbols are read as words; "～" is read as a range word between two values.
            _Data = _Data.Replace("＆", "あんど")
            _Data = _Data.Replace("＋", "ぷらす")
            _Data = _Data.Replace("－", "はいふん")
            _Data = _Data.Replace("＊", "あすたりすく")
            _Data = _Data.Replace("／", "すらっしゅ")
            _Data = _Data.Replace("％", "ぱーせんと")
            _Data = _Data.Replace("＝", "いこーる")
            _Data = _Data.Replace("＠", "あっと")
            _Data = _Data.Replace("～", "から")
            'コントロール文字消去
            _Data = _Data.Replace("（", "")
            ' Only full-width brackets and punctuation are removed, so the ASCII "<", "=" and ">"
            ' of the NUM tags survive.
            _Data = _Data.Replace("）", "")
            _Data = _Data.Replace("｛", "")
            _Data = _Data.Replace("｝", "")
            _Data = _Data.Replace("［", "")
            _Data = _Data.Replace("］", "")
            _Data = _Data.Replace("＜", "")
            _Data = _Data.Replace("＞", "")
            _Data = _Data.Replace("＾", "")
            _Data = _Data.Replace("！", "")
            _Data = _Data.Replace("：", "")
            _Data = _Data.Replace("；", "")
            'イントネーション
            _Data = _Data.Replace("　", ",")
            ' Full-width spaces and commas become ASCII commas; one Replace pass halves longer
            ' runs only once, e.g. ",,," becomes ",,".
            _Data = _Data.Replace("，", ",")
            _Data = _Data.Replace(",,", ",")
            _Data = _Data.Replace("｜", "|")
            ' _GetKana must return an array whose element 1 is non-empty; otherwise nothing is
            ' spoken.
            _GK = _GetKana(_Data)
            If _GK Is Nothing = False AndAlso _GK(1) <> "" Then
            Else
                Exit Sub
            End If
            _Data = _GK(1)
            ' Any full-width angle brackets in the converted text go back to ASCII, the form the
            ' NUM tags were built in.
            _Data = _Data.Replace("＜", "<")
            _Data = _Data.Replace("＞", ">")
            '音声発信       100%
            _SetVol(10, 10)
            ' A fixed phrase is appended to every announcement. The PlaySync call at speed 100
            ' plays synchronously, so the calling thread waits until speech ends.
            Dim _SpkTxt As String = _Data & "の/じかんです。"
            Dim _RtnCode As Integer = AquesTalkDa_PlaySync(_SpkTxt, 100)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '*******************************************************************
    '機能      :   音量設定
    '引数      :   _VolR=右音量, _VolL=左音量
    '戻り値    :   True=成功, False=失敗
    '機能説明  :   当該関数でwaveOutの音量を設定する。
    '*******************************************************************
    Public Function _SetVol(ByVal _VolR As Integer, ByVal _VolL As Integer) As Boolean
        Dim _WkInt As Long
        Dim _WkR As Long
        Dim _WkL As Long
        Try
            ' A value above 100 falls back to 10, not 100; values up to 100 are passed on
            ' unchanged.
            If _VolR > 100 Then _VolR = 10
            If _VolL > 100 Then _VolL = 10
            ' Percent is scaled to the 16-bit range: 65535 * 10 / 100 = 6553.5, which CLng rounds
            ' half to even as 6554 (&H199A).
            _WkR = CLng(65535 * _VolR / 100)
            _WkL = CLng(65535 * _VolL / 100)
            '結果格納用１６進数を定義
            _WkInt = CLng("&H" & Hex(_WkR).PadLeft(4, "0") & Hex(_WkL).PadLeft(4, "0"))
            ' Device handle 0 is used; True is returned only for MMSYSERR_NOERROR, and any other
            ' result or exception gives False.
            If waveOutSetVolume(0, _WkInt) = MMSYSERR_NOERROR Then
                Return True
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return False
    End Function

    '*******************************************************************
    '機能      :   時報
    '引数      :   _NtcTime=時報時刻
    '戻り値    :   無し
    '機能説明  :   当該サブルーチンで時報を再生する。
    '*******************************************************************
    Public Sub _Notice(ByVal _NtcTime As Date)
        Try
            ' A chime time not later than the last one played is ignored, so repeated calls for
            ' the same time play once; _PrvNtc is updated before playback starts.
            If _NtcTime <= _PrvNtc Then Exit Sub
            _PrvNtc = _NtcTime
            _WMP_Notice.settings.volume = _Volume
            ' Assigning URL loads the chime file; Windows Media Player starts it when its
            ' autoStart setting is on.
            _WMP_Notice.URL = _MyPath & "\時報.wav"
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The calling thread is blocked for three seconds first, then the alarm state and stop button
    ''' are set up, and the player is started on a new thread.
    ''' </summary>
    Public Sub _Play_Alarm()
        Try
            System.Threading.Thread.Sleep(3000)
            _InAlarm = True
            _Form_Base._B_StopMP3.Enabled = True
            _Form_Base._B_StopMP3.Text = "ｱﾗｰﾑ停止"
            _Form_Base._Time_AlmStop.Start()
            ' The UI state and the _Time_AlmStop timer are set before the player thread starts, so
            ' the stop button is live as soon as the sound begins.
            Dim _Td As New Threading.Thread(AddressOf _Play_Alarm_Sub)
            _Td.Start()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _Play_Alarm_Sub()
        Try
            ' Loop mode is set before the URL, so the alarm repeats until _Stop_Alarm turns
            ' looping off; the file comes from the application directory, not _MyPath as in
            ' _Notice.
            _WMP_Alarm.settings.setMode("loop", True)
            _WMP_Alarm.URL = My.Application.Info.DirectoryPath & "\アラーム.wav"
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Undoes each step of _Play_Alarm (flag, button, timer, loop, playback) and sets the player
    ''' volume back to _Volume.
    ''' </summary>
    Public Sub _Stop_Alarm()
        Try
            _InAlarm = False
            _Form_Base._B_StopMP3.Enabled = False
            _Form_Base._Time_AlmStop.Stop()
            _WMP_Alarm.settings.setMode("loop", False)
            _WMP_Alarm.controls.stop()
            _WMP_Alarm.settings.volume = _Volume
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The drop point picks the action: outside the clock circle the image becomes the background,
    ''' and inside it the schedule pie under the point receives the file.
    ''' </summary>
    Public Sub _DropFile(ByVal _ImgFile As String, ByVal _X As Integer, ByVal _Y As Integer)      ' _Scheduleへのドロップ 
        Try
            Dim _Path As String
            Dim _StTimeS1 As Integer
            Dim _FnTimeS1 As Integer
            Dim _Rslt As Integer
            Dim _CntExt() As String
            Dim _Dist As Integer
            Dim _TargIdx As Integer = -1
            Using _GP As New System.Drawing.Drawing2D.GraphicsPath

            If System.IO.File.Exists(_ImgFile) = False Then
                Exit Sub
            End If
            ' The day folder is created before the extension check, so a rejected file can still
            ' leave an empty folder for the selected date.
            _Path = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
            If Directory.Exists(_Path) = False Then Directory.CreateDirectory(_Path)
            Dim _WkExt As String = Path.GetExtension(_ImgFile).ToLower
            ' A dropped shortcut is resolved through the Windows Script Host to its target; a
            ' missing target ends the drop, and the extension is re-read from the target.
            If _WkExt = ".lnk" Then
                Dim _Wsh As IWshShortcut = _Shell.CreateShortcut(_ImgFile)
                If System.IO.File.Exists(_Wsh.TargetPath) = False Then
                    Exit Sub
                End If
                _ImgFile = _Wsh.TargetPath
                _WkExt = Path.GetExtension(_ImgFile).ToLower
            End If
            ' Only extensions found in _ExtList or _SPIExtList are accepted.
            If _ExtList.Contains(_WkExt) = False AndAlso _SPIExtList.Contains(_WkExt) = False Then
                Exit Sub
            End If
            ' Distance from the circle centre (_Gx + _R, _GY + _R); with _Gx = _GY = 0 and _R =
            ' 200, a drop at (200, 50) gives 150, inside the circle.
            _Dist = CInt(Sqrt(((_X) - (_Gx + _R)) ^ 2 + ((_GY + _R) - (_Y)) ^ 2))
            If _Dist > _R Then       'NG
                _UseBackImg = True
                Using _fs As New FileStream(_ImgFile, FileMode.Open, FileAccess.Read)
                    Using _Img As Image = Image.FromStream(_fs)

                        If _BackBMP IsNot Nothing Then _BackBMP.Dispose()
                        _BackBMP = New Bitmap(450, 450)
                        Using _g As Graphics = Graphics.FromImage(_BackBMP)
                            _g.FillRectangle(New SolidBrush(Color.Transparent), New Rectangle(0, 0, 450, 450))
                            ' The clip ellipse is the same circle used for the hit test above, so
                            ' only the clock face area of the bitmap is painted.
                            _GP.AddEllipse(New Rectangle(_Gx, _GY, _R * 2, _R * 2))
                            Using _Rgn As New Region(_GP)
                                _g.Clip = _Rgn
                                Dim _GH As Integer
                                Dim _GW As Integer
                                ' The crop is a centred square whose side is the image's shorter
                                ' side; _GH and _GW both hold that side.
                                If _Img.Height / _Img.Width > 1 Then
                                    _GH = _Img.Width
                                    _GW = _Img.Width
                                Else
                                    _GW = _Img.Height
                                    _GH = _Img.Height
                                End If
                                Dim _rect As New Rectangle(0, 0, 450, 450)
                                ' An 800x600 image gives side 600, _X1 = 100 and _Y1 = 0. "/"
                                ' yields a Double that is rounded half to even on assignment, so
                                ' (801 - 600) / 2 = 100.5 becomes 100.
                                Dim _X1 As Integer = (_Img.Width - _GH) / 2
                                Dim _Y1 As Integer = (_Img.Height - _GW) / 2

                                ' The square crop is scaled to the full 450x450 bitmap, with the
                                ' clip limiting it to the circle.
                                _g.DrawImage(_Img, _rect, _X1, _Y1, _GH, _GW, GraphicsUnit.Pixel)
                            End Using
                            ' Overwrites the single background file; _BackBMP stays in memory as
                            ' the current background.
                            ' Saved through a FileStream: Bitmap.Save with a path ignores MONO_IOMAP.
                            Using _FsB As New FileStream(_MyPath & "\Photos\BackImage.png", FileMode.Create)
                                _BackBMP.Save(_FsB, System.Drawing.Imaging.ImageFormat.Png)
                            End Using
                            ' _ModeReset runs only after the PNG is written, so it sees the new
                            ' background file.
                            _ModeReset()
                        End Using
                    End Using
                End Using
            Else                    'OK
                If _RqChase = True Then
                    Dim _CurTime As Date = Now()
                    _StTimeS1 = _CurTime.AddHours(_ChaseSplit * -1).ToString("HHmm")
                    _CurTime = Now()
                    _FnTimeS1 = _CurTime.AddHours(12 - _ChaseSplit).ToString("HHmm")
                End If
                ' Drops within 60 pixels of the centre are ignored, as are drops when there are no
                ' schedules.
                If _ScdCnt > 0 AndAlso _Dist >= 60 Then     'スケジュール有かつ時針円内
                    _GP.StartFigure()
                    For _Idx As Integer = 0 To _ScdCnt - 1
                        Dim _Tim() As Integer = _BlockTimeMod(_Scd(_Idx))
                        If _Tim Is Nothing = False Then
                            Dim _WkIntTimeS1 As Integer = _Tim(0)
                            Dim _WkIntTimeS2 As Integer = _Tim(1)

                            ' GDI+ pie angles start at 3 o'clock and run clockwise, so 90 is
                            ' subtracted to make the clock's 12 o'clock the zero.
                            Dim _Deg1 As Integer = _Min2Deg(_IntTimeS2Min(_WkIntTimeS1)) - 90
                            Dim _Deg2 As Integer = _Min2Deg(_IntTimeS2Min(_WkIntTimeS2)) - 90
                            ' The sweep wraps across midnight: a start of 350 and an end of 20
                            ' give -330, then 30.
                            Dim _DegX As Integer = _Deg2 - _Deg1
                            If _DegX < 0 Then _DegX += 360
                            _GP.AddPie(_Gx, _GY, _R * 2, _R * 2, _Deg1, _DegX)
                            ' The first schedule whose pie contains the point is taken and the
                            ' search stops.
                            If _GP.IsVisible(New Point(_X, _Y)) Then
                                _TargIdx = _Idx
                                Exit For
                            Else
                            End If
                        End If
                    Next
                    ' If the point hits no pie, no file is written and no refresh is done.
                    If _TargIdx <> -1 Then       'そこに書き込み
                        ' Cancel aborts before any state changes; without a prompt _Rslt stays 0,
                        ' so only _RqCopy or _RqLink decides below.
                        If _RqAsk = True Then
                            _Rslt = MsgBox("この画像をコピーしますか？Yesならコピー､Noならショートカットを作ります", MsgBoxStyle.YesNoCancel)
                            If _Rslt = MsgBoxResult.Cancel Then Exit Sub
                        End If
                        ' The target is selected and flagged as having an image, then redrawn
                        ' before the file is stored.
                        _SelIdx = _TargIdx
                        _AllImg = True
                        _WkStrct_Scd = _Scd(_SelIdx)
                        _WkStrct_Scd._Img = True
                        _Scd(_SelIdx) = _WkStrct_Scd
                        _Graf()
                        ' Finds the first free slot name; any extension counts as taken. A _TimeS1
                        ' of 930 tries "0930_001.*", then "0930_002.*". Only the first free slot
                        ' is used, and nothing is written if neither copy nor link mode applies or
                        ' if all 100 slots are taken, though the image flag stays set.
                        For _Num As Integer = 1 To 100
                            Dim _PathName As String = _Path & "\" & _Scd(_TargIdx)._TimeS1.ToString("0000") & "_" & _Num.ToString("000")
                            _CntExt = Directory.GetFiles(_Path, _Scd(_TargIdx)._TimeS1.ToString("0000") & "_" & _Num.ToString("000") & ".*")
                            If _CntExt.Length = 0 Then
                                If _RqCopy = True OrElse (_RqAsk = True AndAlso _Rslt = MsgBoxResult.Yes) Then
                                    System.IO.File.Copy(_ImgFile, _PathName & _WkExt)
                                    Exit For
                                ElseIf _RqLink = True OrElse (_RqAsk = True AndAlso _Rslt = MsgBoxResult.No) Then
                                    ' In link mode a .lnk is saved at the slot name pointing to
                                    ' the original file, so nothing is copied.
                                    Dim _LinkLp As String = _PathName & ".lnk"
                                    Dim _Wsh As IWshShortcut = _Shell.CreateShortcut(_LinkLp)
                                    _Wsh.TargetPath = _ImgFile
                                    _Wsh.Save()
                                    Exit For
                                Else
                                End If
                                Exit For
                            Else
                            End If
                        Next
                        ' Rebuilds the schedule list, month data, clock drawing and preview so the
                        ' new file appears.
                        _MakScdList()
                        _ReadMonth(False)
                        _Graf()
                        _PreView(True, False)
                    End If
                End If
            End If
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as the point drop, but the schedule index is given directly and not
    ''' range-checked; an out-of-range index raises and is logged.
    ''' </summary>
    Public Sub _DropFile(ByVal _ImgFile As String, ByVal _WkIdx As Integer)      ' _Scheduleへのドロップ 
        Try
            Dim _Path As String
            Dim _Rslt As Integer
            Dim _CntExt() As String

            If System.IO.File.Exists(_ImgFile) = False Then
                Exit Sub
            End If
            _Path = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
            If Directory.Exists(_Path) = False Then Directory.CreateDirectory(_Path)
            Dim _WkExt As String = Path.GetExtension(_ImgFile).ToLower
            If _WkExt = ".lnk" Then
                Dim _Wsh As IWshShortcut = _Shell.CreateShortcut(_ImgFile)
                If System.IO.File.Exists(_Wsh.TargetPath) = False Then
                    Exit Sub
                End If
                _ImgFile = _Wsh.TargetPath
                _WkExt = Path.GetExtension(_ImgFile).ToLower
            End If
            If _ExtList.Contains(_WkExt) = False AndAlso _SPIExtList.Contains(_WkExt) = False Then
                Exit Sub
            End If
            If _RqAsk = True Then
                _Rslt = MsgBox("この画像をコピーしますか？Yesならコピー､Noならショートカットを作ります", MsgBoxStyle.YesNoCancel)
                If _Rslt = MsgBoxResult.Cancel Then Exit Sub
            End If
            _AllImg = True
            _WkStrct_Scd = _Scd(_WkIdx)
            _WkStrct_Scd._Img = True
            _Scd(_WkIdx) = _WkStrct_Scd
            _Graf()
            ' Same slot rules as the point drop: the first free "HHmm_NNN" name is used, and
            ' nothing is written if no mode applies or all 100 are taken.
            For _X As Integer = 1 To 100
                Dim _PathName As String = _Path & "\" & _Scd(_WkIdx)._TimeS1.ToString("0000") & "_" & _X.ToString("000")
                _CntExt = Directory.GetFiles(_Path, _Scd(_WkIdx)._TimeS1.ToString("0000") & "_" & _X.ToString("000") & ".*")
                If _CntExt.Length = 0 Then
                    If _RqCopy = True OrElse (_RqAsk = True AndAlso _Rslt = MsgBoxResult.Yes) Then
                        System.IO.File.Copy(_ImgFile, _PathName & _WkExt)
                        Exit For
                    ElseIf _RqLink = True OrElse (_RqAsk = True AndAlso _Rslt = MsgBoxResult.No) Then
                        Dim _LinkLp As String = _PathName & ".lnk"
                        Dim _Wsh As IWshShortcut = _Shell.CreateShortcut(_LinkLp)
                        _Wsh.TargetPath = _ImgFile
                        _Wsh.Save()
                        Exit For
                    Else
                    End If
                    Exit For
                Else
                End If
            Next
            _MakScdList()
            _ReadMonth(False)
            _Graf()
            _PreView(True, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the image for the whole selected day rather than one schedule and sets both the day
    ''' and the overall image flags.
    ''' </summary>
    Public Sub _DropFile(ByVal _ImgFile As String)      ' 全体へドロップ 
        Try
            Dim _Path As String
            Dim _Rslt As Integer
            Dim _CntExt() As String

            If System.IO.File.Exists(_ImgFile) = False Then
                Exit Sub
            End If
            _Path = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
            If Directory.Exists(_Path) = False Then Directory.CreateDirectory(_Path)
            Dim _WkExt As String = Path.GetExtension(_ImgFile).ToLower
            If _WkExt = ".lnk" Then
                Dim _Wsh As IWshShortcut = _Shell.CreateShortcut(_ImgFile)
                If System.IO.File.Exists(_Wsh.TargetPath) = False Then
                    Exit Sub
                End If
                _ImgFile = _Wsh.TargetPath
                _WkExt = Path.GetExtension(_ImgFile).ToLower
            End If
            If _ExtList.Contains(_WkExt) = False AndAlso _SPIExtList.Contains(_WkExt) = False Then
                Exit Sub
            End If
            If _RqAsk = True Then
                _Rslt = MsgBox("この画像をコピーしますか？Yesならコピー､Noならショートカットを作ります", MsgBoxStyle.YesNoCancel)
                If _Rslt = MsgBoxResult.Cancel Then Exit Sub
            End If
            _DayImg = True
            _AllImg = True
            For _X As Integer = 1 To 100
                ' Day images use "9999" in place of a start time, giving names such as
                ' "9999_001.png" or "9999_001.lnk".
                Dim _PathName As String = _Path & "\" & "9999_" & _X.ToString("000")
                _CntExt = Directory.GetFiles(_Path, "9999_" & _X.ToString("000") & ".*")
                If _CntExt.Length = 0 Then
                    If _RqCopy = True OrElse (_RqAsk = True AndAlso _Rslt = MsgBoxResult.Yes) Then
                        System.IO.File.Copy(_ImgFile, _PathName & _WkExt)
                        Exit For
                    ElseIf _RqLink = True OrElse (_RqAsk = True AndAlso _Rslt = MsgBoxResult.No) Then
                        Dim _LinkLp As String = _PathName & ".lnk"
                        Dim _Wsh As IWshShortcut = _Shell.CreateShortcut(_LinkLp)
                        _Wsh.TargetPath = _ImgFile
                        _Wsh.Save()
                        Exit For
                    Else
                    End If
                    Exit For
                Else
                End If
            Next
            _MakScdList()
            _ReadMonth(False)
            _Graf()
            _PreView(True, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _RmvFile(ByVal _File As String)
        Try
            ' A failed delete is swallowed, and the views are refreshed in either case.
            Try
                System.IO.File.Delete(_File)
            Catch ex As Exception
            End Try
            _MakScdList()
            _ReadMonth(False)
            _Graf()
            _PreView(True, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _RotFile(ByVal _File As String, ByVal _Orientation As String)
        Try
            Dim _Ext As String = System.IO.Path.GetExtension(_File).ToLower
            ' Keeps the first eight characters of the name, the "HHmm_NNN" slot part, and appends
            ' the orientation suffix. "0930_001_L.jpg" with "R" becomes "0930_001_R.jpg"; any
            ' other value gives "0930_001.jpg". A shorter name throws and is logged.
            Dim _NewName As String = System.IO.Path.GetDirectoryName(_File) & "\" & System.IO.Path.GetFileNameWithoutExtension(_File).Substring(0, 8)
            Select Case _Orientation
                Case "R"
                    _NewName &= "_R" & _Ext
                Case "L"
                    _NewName &= "_L" & _Ext
                Case Else
                    _NewName &= _Ext
            End Select
            ' File.Move throws if the new name already exists; the error is logged and the preview
            ' is not refreshed.
            System.IO.File.Move(_File, _NewName)
            ' Only the preview is refreshed, since renaming keeps the slot name the schedule list
            ' relies on.
            _PreView(True, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
