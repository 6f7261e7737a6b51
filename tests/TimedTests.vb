' Timed actions of Form_Base's _Time_Ope: the minute work is run by calling its Elapsed handler,
' with blocks and fixed tasks due now; what the sound and power stand-ins recorded is then read.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports WMPLib

Public Class TimedTests

    Private Const Priv As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ' A fresh database and the state _Start, _ReadIni and the window's Load leave for the timer,
    ' with the players joined as _Start joins them. The real timer is stopped; Tick runs its
    ' handler instead.
    Private Shared Function Prepare() As String
        Dim dir As String = Fresh()
        _Form_Base._Time_Ope.Stop()
        GetType(Form_Base).GetMethod("Me_Load", Priv).Invoke(_Form_Base, {Nothing, EventArgs.Empty})
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        _WMP_MP3 = New WindowsMediaPlayer
        _WMP_Notice = New WindowsMediaPlayer
        _WMP_Alarm = New WindowsMediaPlayer
        AddHandler _WMP_MP3.StatusChange, AddressOf _WMP_MP3_statusChange
        _SelDt = Today
        _DtyChkTim = Now
        _RqChase = False : _AutoShift = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        _ClkAct = False : _RqClkExc = False : _AlwDft = False
        _InAddMode = False : _InTimeMove = False : _OnLEdge = False : _OnTEdge = False
        _MP3List.Clear() : _CurPos = -1 : _AlwMP3 = False
        _TaskList.Clear() : _Scd.Clear() : _ScdCnt = 0
        GetType(Form_Base).GetField("_RsvTime", Priv).SetValue(_Form_Base, -1)
        ' Close to a minute's end, wait for the next one so "now" stays the same minute.
        If Now.Second >= 55 Then Thread.Sleep((61 - Now.Second) * 1000)
        Return dir
    End Function

    ' One pass of the timer's handler as the first tick of a new minute.
    Private Shared Sub Tick()
        Dim t As Type = GetType(Form_Base)
        t.GetField("_PrvTime4", Priv).SetValue(_Form_Base, -1)
        t.GetField("_PrvTime6", Priv).SetValue(_Form_Base, -1)
        t.GetMethod("_Time_Ope_Elapsed", Priv).Invoke(_Form_Base, {Nothing, Nothing})
    End Sub

    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean), ByVal ms As Integer)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do Until done() OrElse sw.ElapsedMilliseconds > ms
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Sub Wave(ByVal path As String, ByVal secs As Integer)
        Using w As New BinaryWriter(File.Create(path))
            w.Write("RIFF".ToCharArray) : w.Write(36 + 8000 * secs) : w.Write("WAVEfmt ".ToCharArray)
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray) : w.Write(8000 * secs) : w.Write(New Byte(8000 * secs - 1) {})
        End Using
    End Sub

    ' A fixed task added in the settings pane for this minute plays the MP3 folder; at the
    ' end of a file the next one starts; the stop button stops it.
    <Fact>
    Public Sub FixedMp3TaskDueNow_PlaysTheListInTurn_AndStopButtonStopsIt()
        Dim dir As String = Prepare()
        Directory.CreateDirectory(dir & "/mp3")
        Wave(dir & "/mp3/a.wav", 1)
        ' An MP3 of 80000 bytes at 128 kbps: five seconds.
        File.WriteAllBytes(dir & "/mp3/b.mp3", New Byte() {&HFF, &HFB, &H90, &H64}.Concat(New Byte(79995) {}).ToArray())
        _MP3Folder = dir & "/mp3" : _AlwMP3 = True : _Volume = 40
        _Make_MP3List()
        _MP3List.Sort()
        _Add_New_Task_Item()
        _WkTaskStrct = _TaskList(0) : _WkTaskStrct._Act = 1 : _TaskList(0) = _WkTaskStrct
        _Write_Task()
        _Read_Task()

        Tick()
        PumpUntil(Function() _CurPos = 1 AndAlso _WMP_MP3.playState = WMPPlayState.wmppsPlaying, 5000)

        Assert.Equal("b (0分5秒)", _Form_Base._Sts2.Text)
        Assert.Equal(40, _WMP_MP3.settings.volume)
        Assert.True(_TaskList(0)._Done)
        Tick()
        Assert.Equal(1, _CurPos)

        ' The window is not shown here, so the button's click handler is called directly.
        GetType(Form_Base).GetMethod("_B_StopMP3_Click", Priv).Invoke(_Form_Base, {_Form_Base._B_StopMP3, EventArgs.Empty})
        Assert.False(_InMP3)
        Assert.Equal(WMPPlayState.wmppsStopped, _WMP_MP3.playState)
    End Sub

    ' A message task due now, with the window in the tray and no block starting or ending,
    ' shows the balloon, or brings the window back with "Back From Tray".
    <Theory>
    <InlineData(False, False)>
    <InlineData(True, False)>
    <InlineData(False, True)>
    Public Sub MessageTaskDueNow_InTray_ShowsBalloonOrComesBack(ByVal backFromTray As Boolean, ByVal speech As Boolean)
        Prepare()
        _BackFromTray = backFromTray
        ' Reading the message aloud leaves its text to show as it was.
        _AlwVoice = speech : _RqSpeech = speech
        _Add_New_Task_Item()
        _WkTaskStrct = _TaskList(0) : _WkTaskStrct._Act = 3 : _WkTaskStrct._ActData = "会議|かいぎ" : _TaskList(0) = _WkTaskStrct
        _Write_Task()
        _Read_Task()
        _Form_Base.WindowState = FormWindowState.Minimized

        Tick()

        Assert.Equal(Not backFromTray, _Form_Msg.Visible)
        Assert.Equal(If(backFromTray, FormWindowState.Normal, FormWindowState.Minimized), _Form_Base.WindowState)
        If Not backFromTray Then Assert.Equal("◇お知らせ◇" & vbCrLf & vbCrLf & "<会議>の時間です", _Form_Msg._L_Bln.Text)
        _Form_Msg.Hide() : _Form_Base.WindowState = FormWindowState.Normal : _RqSpeech = False
    End Sub

    ' With comment reading on, a message block starting now, the window in the tray, speaks
    ' its comment's reading through the stand-in (libc's puts, on the console) and shows its text.
    <Fact>
    Public Sub MessageBlockDueNow_SpeaksTheCommentsReading_AndShowsItsText()
        Dim dir As String = Prepare()
        Dim m As Date = Now.Date.AddHours(Now.Hour).AddMinutes(Now.Minute)
        _AdScdNew(m, m.AddMinutes(30), 1, 3, 0, "", "", "会議|かいぎ", 0, "")
        _ReadScd()
        _AlwVoice = True : _RqSpeech = True : _BackFromTray = False
        _Form_Base.WindowState = FormWindowState.Minimized
        Dim console As Integer = dup(1)
        Using f As New FileStream(dir & "/console.txt", FileMode.Create)
            dup2(CInt(f.SafeFileHandle.DangerousGetHandle()), 1)
            Tick()
            fflush(IntPtr.Zero)
            dup2(console, 1)
        End Using

        Assert.Equal("かいぎの/じかんです。" & vbLf, File.ReadAllText(dir & "/console.txt"))
        Assert.Equal("◇お知らせ◇" & vbCrLf & vbCrLf & "<会議>", _Form_Msg._L_Bln.Text)
        _Form_Msg.Hide() : _Form_Base.WindowState = FormWindowState.Normal : _RqSpeech = False
    End Sub

    Private Declare Function dup Lib "libc.so.6" (ByVal fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc.so.6" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    Private Declare Function fflush Lib "libc.so.6" (ByVal stream As IntPtr) As Integer

    ' An alarm task sounds the alarm, which its own timer (the alarm time) stops.
    <Fact>
    Public Sub AlarmTaskDueNow_IsStoppedByTheAlarmTimer()
        Prepare()
        _Add_New_Task_Item()
        _WkTaskStrct = _TaskList(0) : _WkTaskStrct._Act = 9 : _TaskList(0) = _WkTaskStrct
        _Write_Task()
        _Read_Task()

        Tick()
        Assert.True(_InAlarm)
        Assert.True(_Form_Base._Time_AlmStop.Enabled)
        Assert.False(_Form_Base._Time_MP3Stop.Enabled)
        GetType(Form_Base).GetMethod("_Time_AlmStop_Tick", Priv).Invoke(_Form_Base, {Nothing, EventArgs.Empty})

        Assert.False(_InAlarm)
        Assert.False(_Form_Base._Time_AlmStop.Enabled)
        Assert.False(_Form_Base._B_StopMP3.Enabled)
    End Sub

    ' A block starting now with "shutdown" opens the countdown and leaves the main window
    ' open (it no longer closes itself at once); Cancel ends the countdown with nothing asked.
    <Fact>
    Public Sub BlockShutdownAtStart_ShowsCountdown_CancelAsksNothing()
        Dim dir As String = Prepare()
        Dim m As Date = Now.Date.AddHours(Now.Hour).AddMinutes(Now.Minute)
        _AdScdNew(m, m.AddMinutes(30), 1, 4, 0, "", "", "終業", 0, "")
        _ReadScd()

        Tick()

        Assert.True(_Form_Down.Visible)
        Assert.Equal("シャットダウン", _Form_Down.Text)
        Assert.False(_Form_Base.IsDisposed)
        Assert.Equal(m.AddMinutes(30).Hour * 100 + m.AddMinutes(30).Minute, CInt(GetType(Form_Base).GetField("_RsvTime", Priv).GetValue(_Form_Base)))
        _Form_Down._B_Cnl.PerformClick()
        Assert.False(_Form_Down.Visible)
        Assert.False(_Form_Down._TimeSD.Enabled)
    End Sub

    ' "sleep with wake-up" takes its wake-up time from the block; when the countdown runs
    ' out the sleep is asked for. Without kernel32's timers the request gives up instead of hanging.
    <Fact>
    Public Sub BlockSleepWithWakeUp_TimesOut_AndTheRequestReturns()
        Prepare()
        Dim m As Date = Now.Date.AddHours(Now.Hour).AddMinutes(Now.Minute)
        _AdScdNew(m, m.AddMinutes(30), 1, 8, 0, "06:30", "", "", 0, "")
        _ReadScd()

        Tick()
        Assert.Equal(4, _ShutDownMode)
        Assert.Equal(New TimeSpan(6, 30, 0), _ResumeTime.TimeOfDay)
        GetType(Form_Down).GetField("_Zan", Priv).SetValue(_Form_Down, 1)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        GetType(Form_Down).GetMethod("_TimeSD_Tick", Priv).Invoke(_Form_Down, {Nothing, EventArgs.Empty})

        Assert.InRange(sw.ElapsedMilliseconds, 2000, 15000)
        Assert.False(_Form_Down.Visible)
        Assert.False(_Form_Base.IsDisposed)
    End Sub

    ' The shutdown.exe stand-in beside the program records what _ShtDwnRbtSub asked for.
    <Theory>
    <InlineData(1, "-s -f")>
    <InlineData(2, "-r -f")>
    Public Sub ShutdownAndRestart_StartShutdownExeWithTheirArguments(ByVal mode As Integer, ByVal args As String)
        Prepare()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim log As String = Path.Combine(Environment.CurrentDirectory, "shutdown.log")
        File.Delete(log)

        _ShtDwnRbtSub(mode)
        PumpUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).EndsWith(vbLf), 10000)

        Assert.EndsWith(" " & args, File.ReadAllText(log).TrimEnd())
    End Sub

    ' Shutdown-type tasks fire at their warning time, five minutes before the HHmmss task time.
    <Theory>
    <InlineData(4, 220000, 215500)>
    Public Sub ShutdownTypeTask_WarningTimeIsFiveMinutesEarlier(ByVal act As Integer, ByVal st As Integer, ByVal warn As Integer)
        Prepare()
        _Add_New_Task_Item()
        _WkTaskStrct = _TaskList(0) : _WkTaskStrct._Act = act : _WkTaskStrct._ST = st : _TaskList(0) = _WkTaskStrct
        _Write_Task()

        _Read_Task()

        Assert.Equal(warn, _WarnTime)
    End Sub

    ' The day rules of a fixed task, with Monday to Friday as working days, the week
    ' starting on Monday and 2024/05/03 (Fri) and 2024/05/13 (Mon) as holidays.
    <Theory>
    <InlineData("last", "2024/05/31", True)>
    <InlineData("last", "2024/05/30", False)>
    <InlineData("holiday", "2024/05/03", True)>
    <InlineData("holiday", "2024/05/07", False)>
    <InlineData("weekday", "2024/05/07", True)>
    <InlineData("weekday", "2024/05/03", False)>
    <InlineData("days", "2024/05/20", True)>
    <InlineData("days", "2024/05/21", False)>
    <InlineData("dow", "2024/05/15", True)>
    <InlineData("dow", "2024/05/16", False)>
    <InlineData("week2", "2024/05/08", True)>
    <InlineData("week2", "2024/05/15", False)>
    <InlineData("weeks1and3", "2024/05/01", True)>
    <InlineData("first", "2024/05/14", True)>
    <InlineData("first", "2024/05/21", False)>
    <InlineData("first, another day shown", "2024/05/14", True)>
    <InlineData("none", "2024/05/21", True)>
    Public Sub TaskDayRules(ByVal rule As String, ByVal day As String, ByVal expected As Boolean)
        _WeekdayList.Clear() : _WeekdayList.AddRange({1, 2, 3, 4, 5})
        _StartOfWeek = 1
        _HolidayList.Clear() : _HolidayList.AddRange({20240503, 20240513})
        Dim tk As New _TaskStrct With {._Enable = True, ._Days = New List(Of Integer) From {10, 20},
                                        ._DoW = New List(Of Integer), ._DoW_WeekNum = New List(Of Integer)}
        Select Case rule
            Case "last" : tk._EnbLastDay = True
            Case "holiday" : tk._EnbHoliDay = True
            Case "weekday" : tk._EnbWeekDay = True
            Case "days" : tk._EnbDays = True
            Case "dow", "week2" : tk._EnbDoW = True : tk._DoW.Add(4)
                If rule = "week2" Then tk._DoW_WeekNum.Add(2)
            Case "weeks1and3" : tk._EnbDoW = True : tk._DoW.Add(4) : tk._DoW_WeekNum.AddRange({1, 3})
            Case "first", "first, another day shown" : tk._EnbWeekDay = True : tk._EnbDoW = True : tk._Enb1stWeekDay = True
        End Select
        ' The rules read the day asked about, whatever day the calendar shows.
        _SelDt = CDate(day).AddDays(If(rule = "first, another day shown", 7, 0))

        Assert.Equal(expected, _DtChk(CDate(day), tk))
    End Sub

    ' Another copy of the program wrote a block and a task and marked the database changed;
    ' the next minute reloads both and says so.
    <Fact>
    Public Sub ExternalWrite_IsReloadedAtTheNextMinute()
        Prepare()
        Dim m As Date = Now.Date.AddHours(Now.Hour)
        _AdScdNew(m, m.AddMinutes(10), 2, 0, 0, "", "", "外から", 0, "")
        _Add_New_Task_Item()
        _Write_Task()
        _TaskList.Clear()
        _Wrt_Dirty()
        _DtyChkTim = Now.AddMinutes(-1)

        Tick()

        Assert.Equal("外部更新がありました", _Form_Base._Sts.Text)
        Assert.Equal(1, _TaskList.Count)
        Assert.Contains(_Scd, Function(s) s._Comment = "外から")
    End Sub

    ' The minute work sets the automatic previous/next-day shift on today only, and in chase
    ' mode rereads the blocks every minute.
    <Theory>
    <InlineData(24, 0, False, True, True)>
    <InlineData(0, 0, False, False, False)>
    <InlineData(24, -1, False, False, False)>
    <InlineData(0, 0, True, False, False)>
    Public Sub MinuteWork_AutoShiftAndChase(ByVal mixTime As Integer, ByVal dayOffset As Integer, ByVal chase As Boolean, ByVal prv As Boolean, ByVal nxt As Boolean)
        Prepare()
        _AutoShift = True : _MixTime = mixTime : _RqChase = chase
        _SelDt = Today.AddDays(dayOffset)
        _AdScdNew(Now.Date.AddHours(Now.Hour), Now.Date.AddHours(Now.Hour).AddMinutes(10), 2, 0, 0, "", "", "追加", 0, "")

        Tick()

        Assert.Equal(prv, _ShiftedPrv)
        Assert.Equal(nxt, _ShiftedNxt)
        Assert.Equal(chase, _Scd.Exists(Function(s) s._Comment = "追加"))
    End Sub

End Class
