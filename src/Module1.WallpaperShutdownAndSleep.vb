' Holds the shared state and helpers for the desktop wallpaper, power actions, a weather lookup
' and loading the item master. _SetWallpaper writes the style and tile values to the user's
' Desktop registry key, then applies the image through SystemParametersInfo, and _RestoreWallPaper
' reapplies the saved _WPFile, _WPStyle and _WPTile. Power actions go from _ShtDwnRbt, which
' records _ShutDownMode and shows _Form_Down, to _ShtDwnRbtSub, which either runs shutdown.exe or
' suspends. Mode 4 goes through _SleepResume, which starts _ThrWaitSleep to arm a waking timer at
' _ResumeTime and hands off with it over _LockSleep2 and then _LockSleep1 before suspending.
' _GetTenki fetches a forecast for _City, and _InzItem reads the item master from SQLite according
' to _DBVer, fills _Item and the brush lists, and sets up 20 toggle buttons and their icons.
Option Explicit On

Imports System.Threading.WaitHandle
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Threading
Imports System.Text
Imports System.Data.SQLite
Imports System.IO
Imports System.Net


Module Module1

    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    Public Const _EM_INVALID As Integer = &H10
    ''' <summary>
    ''' The SystemParametersInfo action that _SetWallpaper uses to set the desktop wallpaper.
    ''' </summary>
    Public Const SPI_SETDESKWALLPAPER As Integer = 20

    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ''' <summary>
    ''' Starts at -1 in _InzItem, so it ends as the last row index, e.g. 20 rows gives 19, and -1
    ''' when the table is empty.
    ''' </summary>
    Public _ItemCnt As Integer                  'アイテムカウンタ
    ''' <summary>
    ''' Counts only rows that are enabled and have a non-empty item name; disabled or unnamed rows
    ''' still go into _Item but are not counted here.
    ''' </summary>
    Public _VldItemCnt As Integer               '有効アイテムカウンタ
    '-------------------------------------------------------------------------------
    Public _DBVer As Integer
    ''' <summary>
    ''' Together with _WPTile and _WPFile, this holds the wallpaper that _RestoreWallPaper puts
    ''' back; the values are passed unchanged to _SetWallpaper.
    ''' </summary>
    Public _WPStyle As Integer
    Public _WPTile As Integer
    ''' <summary>
    ''' Set by _ShtDwnRbt from its option: 1 shuts down, 3 suspends, 4 suspends with a wake timer,
    ''' and any other value restarts, as _ShtDwnRbtSub branches.
    ''' </summary>
    Public _ShutDownMode As Integer
    ''' <summary>
    ''' Becomes True only when _ThrWaitSleep has armed the wake timer and finished the first
    ''' handshake; _SleepResume suspends only if it reads True.
    ''' </summary>
    Public _SleepRdy As Boolean
    ''' <summary>
    ''' Set to True when a sleep attempt starts and cleared once the timer is armed and suspend is
    ''' about to be requested; _SleepResume's Finally resets it to False either way.
    ''' </summary>
    Public _SleepFail As Boolean
    Public _MyPath As String
    ''' <summary>
    ''' SQLite connection string; _InzItem does nothing while this is empty.
    ''' </summary>
    Public _DBStr As String
    ''' <summary>
    ''' Appended as the city query value of the weather request; _GetTenki skips the lookup while
    ''' this is empty.
    ''' </summary>
    Public _City As String
    Public _WPFile As String
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    Public _SelDt As Date
    ''' <summary>
    ''' Absolute local wake time. _ThrWaitSleep moves it forward one day if it is already past, so
    ''' the stored value can change as a side effect of sleeping.
    ''' </summary>
    Public _ResumeTime As Date
    ''' <summary>
    ''' Win32 waitable timer handle owned by _ThrWaitSleep; its Finally cancels and closes it and
    ''' sets it back to IntPtr.Zero.
    ''' </summary>
    Public _HTimer As IntPtr
    '-------------------------------------------------------------------------------
    Public _WkSelBtn As RadioButton
    ''' <summary>
    ''' Scratch item reused while rows are read and buttons are assigned; each row gets a fresh New
    ''' _ItemStrct before its fields are filled.
    ''' </summary>
    Public _WkStrct_Item As _ItemStrct
    '-------------------------------------------------------------------------------

    Public Sub _SetWallpaper(ByVal _File As String _
                                , ByVal _Style As Integer _
                                , ByVal _Tile As Integer)
        '-------------------------------------------------------------------------------
        Dim _MyKey As Microsoft.Win32.RegistryKey
        Dim _MyPar As System.Text.StringBuilder
        '-------------------------------------------------------------------------------

        Try
            '-------------------------------------------------------------------------------
            If _File <> "" AndAlso File.Exists(_File) Then
            Else
                ' An empty path or a missing file leaves both the registry and the current
                ' wallpaper untouched.
                Exit Sub
            End If
            '-------------------------------------------------------------------------------
            _MyKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            ' If the Desktop key can't be opened for writing, the style values are skipped but the
            ' image is still applied below.
            If _MyKey IsNot Nothing Then
                ' Written as strings, because these Desktop values are read as text; the style and
                ' tile numbers are passed through without range checks.
                _MyKey.SetValue("WallpaperStyle", _Style.ToString())
                _MyKey.SetValue("TileWallpaper", _Tile.ToString())
                _MyKey.Close()
            End If
            '-------------------------------------------------------------------------------
            _MyPar = New System.Text.StringBuilder(_File)
            ' fuWinIni combines update-ini-file and send-change, so the setting persists and open
            ' windows are notified.
            SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, _MyPar, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    '-------------------------------------------------------------------------------
    Public Sub _RestoreWallPaper()

        Try
            ' An empty or missing _WPFile makes this a no-op because of _SetWallpaper's own check.
            _SetWallpaper(_WPFile, _WPStyle, _WPTile)
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    '-------------------------------------------------------------------------------
    Public Sub _ShtDwnRbt(ByVal _Opt As Integer)

        Try
            _ShutDownMode = _Opt
            ' Only records the mode and shows _Form_Down; no power action happens in this method.
            _Form_Down.Show()
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    '-------------------------------------------------------------------------------
    Public Sub _ShtDwnRbtSub(ByVal _Opt As Integer)
        '-------------------------------------------------------------------------------
        Dim _MyCLProcess As System.Diagnostics.Process
        Dim _MyCLProcStart As System.Diagnostics.ProcessStartInfo
        '-------------------------------------------------------------------------------

        Try
            '-------------------------------------------------------------------------------
            If _Opt = 3 Then
                ' Immediate suspend with wake events left enabled and no forced suspend; no wake
                ' timer is armed on this path.
                Application.SetSuspendState(PowerState.Suspend, False, False)
                '-------------------------------------------------------------------------------
            ElseIf _Opt = 4 Then
                ' Blocks the caller for about 2 seconds, plus up to 10 seconds of handshake,
                ' before suspending.
                _SleepResume()
                '-------------------------------------------------------------------------------
            Else
                _MyCLProcStart = New System.Diagnostics.ProcessStartInfo 'インスタンス化
                _MyCLProcStart.FileName = "shutdown.exe" 'ファイル指定
                If _Opt = 1 Then
                    ' -s shuts down and -f forces running applications to close without prompting.
                    _MyCLProcStart.Arguments = "-s -f" 'シャットダウンする場合
                Else
                    ' Reached for every option other than 1, 3 and 4, so an unknown mode restarts
                    ' the machine.
                    _MyCLProcStart.Arguments = "-r -f" '再起動する場合
                End If
                ' Keeps shutdown.exe from opening a console window; the process is started and not
                ' waited on.
                _MyCLProcStart.CreateNoWindow = True 'コマンドプロンプトを起動しない
                _MyCLProcess = System.Diagnostics.Process.Start(_MyCLProcStart)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    '-------------------------------------------------------------------------------
    Public Sub _SleepResume()

        Try
            'スリープ
            Dim _MyThread As System.Threading.Thread
            '--------------------------------------------------------------------

            Try
                ' Cleared before the thread starts so that a value left from an earlier attempt
                ' can't make the check below pass.
                _SleepRdy = False
                _SleepFail = True

                'スリープ迎撃Thread起動
                _MyThread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf _ThrWaitSleep))
                ' The thread arms the wake timer and then waits on _LockSleep2. The fixed 2000 ms
                ' pause that follows is the only thing that gives it time to reach that Wait
                ' before the pulse.
                _MyThread.Start()

                'Sleep要求前Thread処理終了待ち
                Thread.Sleep(2000)

                'Sleep要求前Thread迎撃準備完了通知待ち
                If System.Threading.Monitor.TryEnter(_LockSleep2) Then
                    ' TryEnter without a timeout succeeds only while the thread is inside
                    ' Monitor.Wait and so has released the lock. If the thread has not got that
                    ' far, no pulse is sent, and the thread's own 10000 ms wait runs out and it
                    ' exits.
                    System.Threading.Monitor.Pulse(_LockSleep2)
                    System.Threading.Monitor.Exit(_LockSleep2)
                End If

                ' Nothing else pulses _LockSleep1. The thread pulses it once the timer is armed,
                ' or from its Finally on an early exit, which may come before this Wait (a timer
                ' that can't be made); so the Wait gives up after 10000 ms, as the thread's does.
                If System.Threading.Monitor.TryEnter(_LockSleep1) Then
                    ' Wait returns False on a timeout; _SleepRdy then decides whether to suspend.
                    If System.Threading.Monitor.Wait(_LockSleep1, 10000) AndAlso _SleepRdy Then
                        '--------------------------------------------------------------------

                        'sleep要求前Thread迎撃準備完了通知応答
                        System.Threading.Monitor.Pulse(_LockSleep1)
                        ' The lock is released before suspending, so the thread isn't left blocked
                        ' on _LockSleep1 while the machine sleeps.
                        System.Threading.Monitor.Exit(_LockSleep1)

                        ' Cleared only on the path that really requests suspend.
                        _SleepFail = False

                        'Sleep要求
                        Application.SetSuspendState(PowerState.Suspend, False, False)

                        '--------------------------------------------------------------------
                    Else
                        'sleep要求前Thread迎撃準備完了通知応答
                        System.Threading.Monitor.Pulse(_LockSleep1)
                        ' Timeout or not-ready path: the pulse and release let the thread's
                        ' Finally run, and no suspend is requested.
                        System.Threading.Monitor.Exit(_LockSleep1)
                    End If
                End If

            Catch ex As Exception
                _LogOut(ex)
            End Try
            '--------------------------------------------------------------------

        Finally
            ' Runs after the suspend call returns on resume, or after any failure, so each attempt
            ' starts from both flags False.
            _SleepRdy = False
            _SleepFail = False
        End Try

    End Sub
    '-------------------------------------------------------------------------------
    Public Sub _ThrWaitSleep()
        '-------------------------------------------------------------------------------
        Dim _FrceExit As Boolean
        Dim _DueTime As Boolean
        Dim _ResumeTime64 As Long
        '-------------------------------------------------------------------------------

        Try
            ' Sets the same starting flags as _SleepResume, so the thread also starts from a
            ' consistent state if it is run by itself.
            _SleepRdy = False
            _SleepFail = True

            'Sleep要求からの復帰時間が過去時刻なら翌日に設定
            If _ResumeTime < Now() Then
                ' Example: if it is 23:00 and _ResumeTime is today at 06:30, the wake time becomes
                ' tomorrow at 06:30. Only one day is added.
                _ResumeTime = _ResumeTime.AddDays(1)
            End If

            'マニュアルロック用イベント作成
            _HTimer = CreateWaitableTimer(Nothing, False, Nothing)
            ' If the timer can't be created, the thread exits at once; the Finally then pulses
            ' both locks for any waiter.
            If _HTimer = IntPtr.Zero Then
                ' The third argument False makes this an auto-reset timer that waits on a single
                ' deadline, as the period of 0 below also sets.
                Exit Sub
            End If

            'マニュアルロック用イベントに待ち時間を設定（絶対値指定）
            _ResumeTime64 = _ResumeTime.ToFileTimeUtc()
            ' A positive due time is read by Win32 as an absolute UTC FILETIME, which is why
            ' ToFileTimeUtc is used. The last argument True asks the timer to wake the system from
            ' suspend.
            If Not SetWaitableTimer(_HTimer, _ResumeTime64, 0, IntPtr.Zero, IntPtr.Zero, True) Then
                Exit Sub
            End If

            'sleep要求前Thread処理完了
            'Sleep要求前Thread迎撃準備完了通知
            If Not System.Threading.Monitor.TryEnter(_LockSleep2) Then
                ' TryEnter does not block, so if _SleepResume holds this lock at that moment, the
                ' handshake is given up and no suspend follows.
                Exit Sub
            End If
            _DueTime = False
            ' Wait releases _LockSleep2 so that _SleepResume can enter and pulse it. True means
            ' the pulse arrived; False means 10000 ms passed without one.
            If System.Threading.Monitor.Wait(_LockSleep2, 10000) Then
                _DueTime = True
            End If
            ' This pulse has no waiter on the normal path; it only wakes a caller that might be
            ' waiting on _LockSleep2.
            System.Threading.Monitor.Pulse(_LockSleep2)
            System.Threading.Monitor.Exit(_LockSleep2)

            '迎撃準備完了通知応答待ちのタイムアウト発生時
            If Not _DueTime Then
                ' Without the first pulse, _SleepRdy stays False, so _SleepResume won't suspend.
                Exit Sub
            End If

            'sleep要求前Thread迎撃準備完了通知
            If Not System.Threading.Monitor.TryEnter(_LockSleep1) Then
                ' This succeeds only while _SleepResume is inside its Wait on _LockSleep1; if the
                ' main thread still holds the lock, the thread exits and the main Wait ends by
                ' timeout or by the Finally's pulse.
                Exit Sub
            End If
            ' This is set while holding the lock, before the pulse, so _SleepResume sees True once
            ' its Wait reacquires the lock.
            _SleepRdy = True
            _SleepFail = False

            '正常終了処理
            _FrceExit = True
            System.Threading.Monitor.Pulse(_LockSleep1)
            ' After the lock is released, the thread blocks on the timer until the wake time. This
            ' keeps the handle open and the timer armed while the machine is suspended.
            System.Threading.Monitor.Exit(_LockSleep1)

            '待機
            WaitForSingleObject(_HTimer, INFINITE)

        Catch ex As Exception
            _LogOut(ex)
        Finally
            ' Reached on every exit, including after the timer fires. Cancelling before closing
            ' stops a timer that was armed but not yet due.
            If _HTimer <> IntPtr.Zero Then
                CancelWaitableTimer(_HTimer)
                CloseHandle(_HTimer)
                _HTimer = IntPtr.Zero
            End If
            '-------------------------------------------------------------------------------

            If System.Threading.Monitor.TryEnter(_LockSleep1) Then
                ' Wakes _SleepResume if it is still waiting on _LockSleep1 after an early exit. If
                ' the other side holds the lock, TryEnter fails and nothing is sent.
                System.Threading.Monitor.Pulse(_LockSleep1)
                System.Threading.Monitor.Exit(_LockSleep1)
            End If

            If System.Threading.Monitor.TryEnter(_LockSleep2) Then
                System.Threading.Monitor.Pulse(_LockSleep2)
                System.Threading.Monitor.Exit(_LockSleep2)
            End If

        End Try

    End Sub
    '-------------------------------------------------------------------------------
    Public Sub _GetTenki()
        '-------------------------------------------------------------------------------
        Dim _MyIdxS As Integer
        Dim _MyIdxE As Integer
        Dim _TmpJson As String
        Dim _TmpTelop As String
        Dim _MyUrl As String
        Dim _MyJson As String
        '-------------------------------------------------------------------------------

        Try
            '-------------------------------------------------------------------------------
            If _City <> "" AndAlso _SelDt = Today() Then
            Else
                ' Runs only for the current day; _SelDt must equal Today(), which includes a zero
                ' time part, and a city must be set.
                Exit Sub
            End If
            '-------------------------------------------------------------------------------

            _TmpJson = ""
            _Form_Base._Sts.Text = "天気取得開始"
            ' Refreshed by hand because the download below blocks the UI thread, and the new text
            ' would otherwise not be drawn.
            _Form_Base._Status.Refresh()
            '-------------------------------------------------------------------------------
            'Json形式のデータを取得する
            _MyUrl = "http://weather.livedoor.com/forecast/webservice/json/v1?city=" & _City
            'WebClientオブジェクトの作成
            Using _MyWC As New System.Net.WebClient()
                'Json形式のデータを取得
                '取得するデータの文字コードをUTF-8とする
                _MyWC.Encoding = System.Text.Encoding.GetEncoding("utf-8")
                '取得したデータをStringにする
                _MyJson = _MyWC.DownloadString(_MyUrl)
            End Using
            '-------------------------------------------------------------------------------
            _MyIdxS = _MyJson.IndexOf("""telop"":""")
            ' Finds the end of the first telop value: the closing quote followed by the next
            ' "date" key, searched from the telop marker onward.
            _MyIdxE = _MyJson.IndexOf("""," & """date", _MyIdxS)
            ' The marker "telop":" is 9 characters long, so the value starts at _MyIdxS + 9 and
            ' runs up to the closing quote at _MyIdxE.
            _TmpTelop = _MyJson.Substring(_MyIdxS + 9, _MyIdxE - (_MyIdxS + 9))

            Dim _TmpAry() As String = Split(_TmpTelop, "\u")
            For Each Line As String In _TmpAry
                ' Only pieces that are exactly four hex digits are kept. The empty first piece is
                ' dropped, and so is a piece such as "0041x" with trailing plain text, together
                ' with that text.
                If Line.Length = 4 Then
                    ' Each piece is parsed as base 16.
                    Dim intAsc As Integer = Convert.ToInt32(Line, 16)
                    ' ChrW turns each code unit into one character, so "0041" and "0042" give
                    ' "AB".
                    Dim chara As String = ChrW(intAsc)
                    _TmpJson = _TmpJson & chara
                End If
            Next

            '-------------------------------------------------------------------------------
            _AdMemo(_TmpJson, "", _SelDt, _SelDt)
            ' The decoded text is passed to _AdMemo for the selected day, with _SelDt as both
            ' start and end, and _DtChg is then called.
            _DtChg()
            _Form_Base._Sts.Text = "天気取得終了"
            _Form_Base._Status.Refresh()
            '-------------------------------------------------------------------------------
        Catch wex As WebException
        Catch ex As Exception
            ' WebException is caught above without logging, so a failed download ends the method
            ' silently and the status text stays at the start message.
            _LogOut(ex)
        End Try

    End Sub
    '-------------------------------------------------------------------------------
    Public Sub _InzItem()
        '-------------------------------------------------------------------------------
        Dim _MyZanHi As Integer
        Dim _ItemBmp As System.Drawing.Bitmap
        Dim _ItemIconFile As String
        Dim _ItemKey As String
        '-------------------------------------------------------------------------------


        Try
            '-------------------------------------------------------------------------------
            If _DBVer <> Nothing AndAlso _DBStr <> "" Then
            Else
                ' An Integer compared with Nothing is compared with 0, so a _DBVer of 0 or an
                ' empty connection string loads nothing.
                Exit Sub
            End If
            '-------------------------------------------------------------------------------
            _ItemCnt = -1
            ' _ItemCnt, _Item and the brush lists are reset together because the code below keeps
            ' them aligned by row index.
            _Item.Clear()
            _VldItemCnt = 0
            _MyZanHi = 0

            '-------------------------------------------------------------------------------
            _BrshL.Clear()
            ' Both brush lists get one entry per row, disabled rows included, so _BrshL(i) and
            ' _BrshL2(i) match _Item(i).
            _BrshL2.Clear()
            _Form_Opt._CbBx_Item_STmp.Items.Clear()
            ' Version 7 reads the Japanese-named table with the auxiliary data type and
            ' description columns. Version 6 reads the same table without them, and version 5
            ' reads the English-named ItemMaster. Any other version loads no rows.
            If _DBVer = 7 Then
                'SqliteOpen
                Using _MyDbConS As New SQLiteConnection(_DBStr)
                    Using _MyDbComS As New SQLiteCommand
                        _MyDbConS.Open()
                        _MyDbComS.Connection = _MyDbConS

                        '----------------------------------------------------------------------------------------
                        'アイテムマスターアクセス
                        '----------------------------------------------------------------------------------------
                        _MyDbComS.CommandText = "Select * From アイテムマスター"
                        'READERオープン
                        Using _MyDbRedrS = _MyDbComS.ExecuteReader()
                            Do While _MyDbRedrS.Read
                                _ItemCnt = _ItemCnt + 1
                                With _MyDbRedrS
                                    _WkStrct_Item = New _ItemStrct
                                    ' Only this version converts the enabled flag through
                                    ' _ChgBool; versions 6 and 5 assign the column value directly.
                                    _WkStrct_Item._ItemEnb = _ChgBool(.Item("有効"))
                                    _WkStrct_Item._ItemCd = _ChgInt(.Item("アイテムNo"))
                                    _ItemKey = _ChgStr(.Item("アイテム名"))
                                    ' _ItemName is set only for enabled rows with a name; any
                                    ' other row keeps an unset name, and that is the text the
                                    ' buttons and the combo list would show for it.
                                    If _WkStrct_Item._ItemEnb AndAlso _ItemKey <> "" Then
                                        _VldItemCnt = _VldItemCnt + 1
                                        _WkStrct_Item._ItemName = _ItemKey
                                    End If
                                    _WkStrct_Item._ItemYomi = Trim(_ChgStr(.Item("読みがな")))
                                    _WkStrct_Item._ItemBCol = Trim(_ChgStr(.Item("背景色")))
                                    _WkStrct_Item._ItemFCol = Trim(_ChgStr(.Item("文字色")))
                                    _WkStrct_Item._ItemSub = _ChgInt(.Item("補助データタイプ"))
                                    _WkStrct_Item._ItemSubTxt = _ChgStr(.Item("補助データ説明"))
                                    ' Color.FromName takes a known color name such as Red; the
                                    ' trimmed name stored in the row is used as is.
                                    _BrshL.Add(New SolidBrush(Color.FromName(_WkStrct_Item._ItemBCol)))
                                    _BrshL2.Add(New SolidBrush(Color.FromName(_WkStrct_Item._ItemFCol)))
                                End With

                                '----------------------------------------------------------------------
                                'インスタンス渡しは注意する事
                                '----------------------------------------------------------------------
                                _Item.Add(_WkStrct_Item)
                                '-----------------------------------------------------------------------------
                            Loop
                            'READERクローズ
                        End Using
                        'Sqliteクローズ
                        _MyDbConS.Dispose()
                    End Using
                End Using

            ElseIf _DBVer = 6 Then
                'SqliteOpen
                Using _MyDbCon As New SQLiteConnection(_DBStr)
                    Using _MyDbCom As New SQLiteCommand
                        _MyDbCon.Open()
                        _MyDbCom.Connection = _MyDbCon

                        '----------------------------------------------------------------------------------------
                        'アイテムマスターアクセス
                        '----------------------------------------------------------------------------------------
                        _MyDbCom.CommandText = "Select * From アイテムマスター"
                        'READERオープン
                        Using _MyDbRedr = _MyDbCom.ExecuteReader()
                            Do While _MyDbRedr.Read
                                _ItemCnt = _ItemCnt + 1
                                With _MyDbRedr
                                    _WkStrct_Item = New _ItemStrct
                                    _WkStrct_Item._ItemEnb = .Item("有効")
                                    _WkStrct_Item._ItemCd = _ChgInt(.Item("アイテムNo"))
                                    _ItemKey = _ChgStr(.Item("アイテム名"))
                                    If _WkStrct_Item._ItemEnb AndAlso _ItemKey <> "" Then
                                        _VldItemCnt = _VldItemCnt + 1
                                        _WkStrct_Item._ItemName = _ItemKey
                                    End If
                                    _WkStrct_Item._ItemYomi = Trim(_ChgStr(.Item("読みがな")))
                                    _WkStrct_Item._ItemBCol = Trim(_ChgStr(.Item("背景色")))
                                    _WkStrct_Item._ItemFCol = Trim(_ChgStr(.Item("文字色")))
                                    ' Version 6 has no auxiliary data columns, so these fields are
                                    ' set to 0 and an empty string to match the version 7 shape.
                                    _WkStrct_Item._ItemSub = 0
                                    _WkStrct_Item._ItemSubTxt = ""
                                    _BrshL.Add(New SolidBrush(Color.FromName(_WkStrct_Item._ItemBCol)))
                                    _BrshL2.Add(New SolidBrush(Color.FromName(_WkStrct_Item._ItemFCol)))
                                End With

                                '----------------------------------------------------------------------
                                'インスタンス渡しは注意する事
                                '----------------------------------------------------------------------
                                _Item.Add(_WkStrct_Item)
                                '-----------------------------------------------------------------------------
                            Loop
                            'READERクローズ
                        End Using
                        'Sqliteクローズ
                        _MyDbCon.Dispose()
                    End Using
                End Using

            ElseIf _DBVer = 5 Then
                'SqliteOpen
                Using _MyDbCon As New SQLiteConnection(_DBStr)
                    Using _MyDbCom As New SQLiteCommand
                        _MyDbCon.Open()
                        _MyDbCom.Connection = _MyDbCon

                        '----------------------------------------------------------------------------------------
                        'アイテムマスターアクセス
                        '----------------------------------------------------------------------------------------
                        _MyDbCom.CommandText = "Select * From ItemMaster"
                        'READERオープン
                        Using _MyDbRedr = _MyDbCom.ExecuteReader()
                            Do While _MyDbRedr.Read
                                _ItemCnt = _ItemCnt + 1
                                With _MyDbRedr
                                    _WkStrct_Item = New _ItemStrct
                                    ' The version 5 column names map to the same fields as the
                                    ' Japanese names in versions 6 and 7.
                                    _WkStrct_Item._ItemEnb = .Item("ItemEnable")
                                    _WkStrct_Item._ItemCd = _ChgInt(.Item("ItemCd"))
                                    _ItemKey = _ChgStr(.Item("ItemName"))
                                    If _WkStrct_Item._ItemEnb AndAlso _ItemKey <> "" Then
                                        _VldItemCnt = _VldItemCnt + 1
                                        _WkStrct_Item._ItemName = _ItemKey
                                    End If
                                    _WkStrct_Item._ItemYomi = Trim(_ChgStr(.Item("ItemKana")))
                                    _WkStrct_Item._ItemBCol = Trim(_ChgStr(.Item("ItemColor")))
                                    _WkStrct_Item._ItemFCol = Trim(_ChgStr(.Item("ItemForeColor")))
                                    ' As in version 6, the auxiliary data fields are set to
                                    ' defaults here.
                                    _WkStrct_Item._ItemSub = 0
                                    _WkStrct_Item._ItemSubTxt = ""
                                    _BrshL.Add(New SolidBrush(Color.FromName(_WkStrct_Item._ItemBCol)))
                                    _BrshL2.Add(New SolidBrush(Color.FromName(_WkStrct_Item._ItemFCol)))
                                End With

                                '----------------------------------------------------------------------
                                'インスタンス渡しは注意する事
                                '----------------------------------------------------------------------
                                _Item.Add(_WkStrct_Item)
                                '-----------------------------------------------------------------------------
                            Loop
                            'READERクローズ
                        End Using
                        'Sqliteクローズ
                        _MyDbCon.Dispose()
                    End Using
                End Using

            Else            '未定義バージョンは動作を保証しない
            End If

            '-------------------------------------------------------------------------------
            For _MyZan As Integer = 0 To 19
                _MyZanHi = _MyZan + 1
                ' Rows 0 to 19 map in order to the buttons _TglB_01 to _TglB_20, found by name
                ' through _GetCtrlA.
                _WkSelBtn = _GetCtrlA("_TglB_" & _MyZanHi.ToString("00"))
                ' Any row that is not enabled has its button blanked to black text on the system
                ' control color, so a button left over from an earlier load doesn't show a stale
                ' item.
                If _Item(_MyZan)._ItemEnb Then
                    '-------------------------------------------------------------------------------
                    _WkStrct_Item = _Item(_MyZan)
                    ' The item is copied out, given its 1-based button number and written back
                    ' into _Item at the same index. Changing the copy alone would not change
                    ' _Item(_MyZan).
                    _WkStrct_Item._ItemBtn = _MyZanHi
                    _Item(_MyZan) = _WkStrct_Item
                    _WkSelBtn.ForeColor = Color.FromName(_WkStrct_Item._ItemFCol)
                    _WkSelBtn.BackColor = Color.FromName(_WkStrct_Item._ItemBCol)
                    _WkSelBtn.Text = _WkStrct_Item._ItemName
                    ' The button's Tag carries the item code, not the row index.
                    _WkSelBtn.Tag = _WkStrct_Item._ItemCd
                    ' The existing note says the dummy context menu is needed for right-click to
                    ' work on the button.
                    _WkSelBtn.ContextMenuStrip = _Form_Graf._CMS_Dummy          'これをつけないと右クリック動作せず
                    '-------------------------------------------------------------------------------
                    _Form_Opt._CbBx_Item_STmp.Items.Add(_WkStrct_Item._ItemName)
                    '-------------------------------------------------------------------------------
                Else
                    _WkSelBtn.ForeColor = Color.Black
                    _WkSelBtn.BackColor = SystemColors.Control
                    _WkSelBtn.Text = ""
                End If
            Next
            '-------------------------------------------------------------------------------
            For _MyZan As Integer = 1 To 20
                If _Item(_MyZan - 1)._ItemEnb Then
                    '-------------------------------------------------------------------------------
                    _ItemIconFile = _MyPath & "\Icon\" & _MyZan.ToString("00") & ".png"
                    If File.Exists(_ItemIconFile) Then
                        Using _ItemIconStream As New FileStream(_ItemIconFile, FileMode.Open, FileAccess.Read)
                            Using TmpImg As Image = Image.FromStream(_ItemIconStream)
                                ' The image is drawn into a new Bitmap of the same size so that
                                ' the copy stays usable after the FileStream closes. An Image
                                ' created by FromStream needs its stream to stay open.
                                _ItemBmp = New Bitmap(TmpImg.Width, TmpImg.Height)
                                Using _Graphics_Item _
                                      As Graphics = Graphics.FromImage(_ItemBmp)
                                    _Graphics_Item.DrawImage(TmpImg _
                                          , 0, 0, TmpImg.Width, TmpImg.Height)
                                End Using
                            End Using
                        End Using
                        ' Only enabled positions that have an existing file get an icon here;
                        ' other slots of _ItemIcon are left as they were.
                        _ItemIcon(_MyZan - 1) = _ItemBmp
                    End If
                    '-------------------------------------------------------------------------------
                Else
                    Continue For
                End If
            Next

            '-------------------------------------------------------------------------------
            _IcnChk()
            ' Runs after the buttons and icons are set, so both calls see the freshly loaded
            ' _Item.
            _Make_DGV_Item()
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    '-------------------------------------------------------------------------------

End Module
