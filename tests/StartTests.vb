Imports System.IO
Imports System.Text

Public Class StartTests

    ''' <summary>
    ''' _Start is expected to take this folder as _MyPath and read OzScheduler.txt from it.
    ''' </summary>
    Private Shared ReadOnly ProgramDir As String = AppDomain.CurrentDomain.BaseDirectory

    <Fact>
    Public Sub Start_FindsDatabaseEmbedsPanesAndLoadsItems()
        Dim dir As String = TestDb.Fresh()
        Dim ini As String = Path.Combine(ProgramDir, "OzScheduler.txt")
        ' A value that is no number leaves the rest of the start to run.
        File.WriteAllText(ini, "DB Place=" & dir & vbCrLf & "2Pain=True" & vbCrLf & "Volume=50%" & vbCrLf, Encoding.GetEncoding(932))
        ' The settings file is deleted in Finally so later tests do not start with this DB Place.
        Try
            _Start()
            ' TrimEnd makes the comparison hold whether or not either path keeps a trailing slash.
            Assert.Equal(ProgramDir.TrimEnd("/"c), _MyPath.TrimEnd("/"c))
            Assert.Equal(7, _DBVer)
            Assert.Contains(dir, _DBStr)
            ' The pane forms sit inside a panel of the split container _SC_Base, which is why the
            ' check goes through Parent twice.
            Assert.Same(_Form_Base._SC_Base, _Form_Graf.Parent.Parent)
            Assert.Same(_Form_Base._SC_Base, _Form_Cal.Parent.Parent)
            ' A new database is expected to come with 20 items, the first named 項目1.
            Assert.Equal(20, _Item.Count)
            Assert.Equal("項目1", _Item(0)._ItemName)
            ' Under Mono the speech stand-in is in force, so the reading boxes can be ticked.
            Assert.True(_Form_Opt._ChkB_CommentRead.Enabled)
        Finally
            File.Delete(ini)
        End Try
    End Sub

    ' With the list as the start-up pane the calendar stays hidden; the day is loaded all the same.
    <Fact>
    Public Sub TheDayIsLoadedWhateverTheStartUpPane()
        Dim dir As String = TestDb.Fresh()
        Dim ini As String = Path.Combine(ProgramDir, "OzScheduler.txt")
        File.WriteAllText(ini, "DB Place=" & dir & vbCrLf & "Calendar at 2Pain=False" & vbCrLf & "List at 2Pain=True" & vbCrLf, Encoding.GetEncoding(932))
        Try
            _Start()
            ' Me_Shown is raised by hand because the window is never shown. The dial's date label
            ' must still show today as MM月dd日.
            Raise(_Form_Base, "Me_Shown")
            Assert.Equal(Today.ToString("MM月dd日"), _Form_Graf._L_DateDisp.Text)
        Finally
            File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub Views_SwitchPanesAndOnePaneMode()
        TestDb.Fresh()
        _ReadIni()
        ' Ticking one view sets its request flag and clears the others, so only one view holds the
        ' second pane.
        _Form_Base._TgrB_Opt.Checked = True
        Assert.True(_RqOpt2P)
        Assert.False(_RqGraf2P)
        ' _B_2Pain_Click toggles the mode. The first press goes to one pane at width 624, and the
        ' second shows Panel2 again.
        Raise(_Form_Base, "_B_2Pain_Click")
        Assert.False(_Rq2Pain)
        Assert.Equal(624, _Form_Base.Width)
        Raise(_Form_Base, "_B_2Pain_Click")
        Assert.False(_Form_Base._SC_Base.Panel2Collapsed)
    End Sub

    ' ShowInTaskbar is left alone (changing it re-creates the window, which Mono breaks).
    <Fact>
    Public Sub Minimise_GoesToTrayAndBack()
        TestDb.Fresh()
        Raise(_Form_Base, "_B_Min_Click")
        ' Me_Resize is raised by hand after the minimise so that the tray icon logic runs.
        Raise(_Form_Base, "Me_Resize")
        Assert.True(_Form_Base._NI.Visible)
        Assert.True(_Form_Base.ShowInTaskbar)
        ' A left click on the tray icon restores the window and hides the icon.
        Raise(_Form_Base, "_NI_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(FormWindowState.Normal, _Form_Base.WindowState)
        Assert.False(_Form_Base._NI.Visible)
    End Sub

    ' With Start to Tray the window goes to the tray once it is first active (Mono shows it
    ' normal whatever the start set); a later activation leaves it alone.
    <Fact>
    Public Sub StartToTray_MinimisesWhenFirstActive()
        Dim dir As String = TestDb.Fresh()
        ' The settings file goes into the Fresh folder, where _ReadIni is expected to look in this
        ' test.
        File.WriteAllText(Path.Combine(dir, "OzScheduler.txt"), "Start to Tray=True" & vbCrLf, Encoding.GetEncoding(932))
        _ReadIni()
        _Form_Base.WindowState = FormWindowState.Normal
        Raise(_Form_Base, "Me_Shown")
        ' OnActivated is protected, so reflection is used to raise Activated as the first
        ' activation would.
        Dim onActivated As Reflection.MethodInfo = GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onActivated.Invoke(_Form_Base, {EventArgs.Empty})
        Assert.Equal(FormWindowState.Minimized, _Form_Base.WindowState)
        ' The second activation must leave the window normal, because only the first one sends it
        ' to the tray.
        _Form_Base.WindowState = FormWindowState.Normal
        onActivated.Invoke(_Form_Base, {EventArgs.Empty})
        Assert.Equal(FormWindowState.Normal, _Form_Base.WindowState)
        ' _RqTray is shared state, so it is cleared to stop later tests starting in the tray.
        _RqTray = False
    End Sub

    <Fact>
    Public Sub Exit_WritesSettings_NextStartReadsThemBack()
        Dim dir As String = TestDb.Fresh()
        _ReadIni()
        _DBPlace = dir
        _Form_Base.Location = New Point(321, 123)
        _Form_Opt._RB_1P.Checked = True
        _PlayTime = 7
        _WeekdayList.Clear()
        _WeekdayList.AddRange({0, 6})
        _WrtIni()
        ' The in-memory values are changed after writing, so the asserts below can only pass if
        ' _ReadIni restores them from the file.
        _Rq2Pain = True
        _PlayTime = 0
        _ReadIni()
        Assert.Equal(321, _LocX)
        Assert.Equal(123, _LocY)
        Assert.False(_Rq2Pain)
        Assert.Equal(7, _PlayTime)
        Assert.Equal({0, 6}, _WeekdayList.ToArray())
        Assert.Equal(7, _DBVer)
    End Sub

    <Fact>
    Public Sub Error_LandsInErrLog()
        Dim dir As String = TestDb.Fresh()
        ' New=False on a folder that does not exist makes the open fail. The error from _InzItem
        ' is expected to be logged to Err.log in dir.
        _DBStr = "Version=3;Data Source=" & dir & "\missing\none.sqlite;New=False;Compress=True;"
        _InzItem()
        Assert.True(File.Exists(Path.Combine(dir, "Err.log")))
    End Sub

    <Fact>
    Public Sub NextAndPreviousDay_MoveTheSelectedDate()
        TestDb.Fresh()
        ' March 31 to April 1 crosses a month boundary. With _PrvMon at 3, the calendar moves to
        ' StartYM 202604 (yyyyMM).
        _SelDt = New Date(2026, 3, 31)
        _PrvMon = 3
        Raise(_Form_Graf, "_B_Nxt_Click")
        Assert.Equal(New Date(2026, 4, 1), _SelDt)
        Assert.Equal(202604, _Form_Cal._Cal.StartYM)
        Raise(_Form_Graf, "_B_Prv_Click")
        Assert.Equal(New Date(2026, 3, 31), _SelDt)
    End Sub

    ' Over a background image, an opacity of 100 draws the slices solid.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Dial_DrawsTheDaysBlocksInTheirItemColours(ByVal backImage As Boolean)
        TestDb.Fresh()
        _ReadIni()
        _InzItem()
        _SelDt = Today.AddDays(1)
        _AdScdNew(_SelDt.AddHours(9), _SelDt.AddHours(12), 1, 0, 0, "", "", "朝", 0, "")
        _ReadScd()
        _UseBackImg = backImage : _Alpha = 100 : _BackBMP = New Bitmap(450, 450)
        _Graf()
        ' _UseBackImg is reset because the flag is shared with later tests.
        _UseBackImg = False
        Dim bmp As Bitmap = CType(_Form_Graf._PB.BackgroundImage, Bitmap)
        ' 10:30 is 157.5 degrees clockwise from midnight at the top; 3:00 stays empty.
        Assert.True(HasColour(bmp, 157.5, Color.LightSkyBlue))
        ' 45 degrees is 3:00, well outside the 9:00–12:00 block.
        Assert.False(HasColour(bmp, 45, Color.LightSkyBlue))
    End Sub

    Private Shared Function HasColour(ByVal bmp As Bitmap, ByVal deg As Double, ByVal c As Color) As Boolean
        ' Subtracting 90 degrees makes 0 point to the top, and since y grows downward the angle
        ' turns clockwise. For example, 157.5 becomes 67.5 degrees, a point below and right of
        ' centre.
        Dim a As Double = (deg - 90) * Math.PI / 180
        ' The point lies 150 pixels from the dial centre at (_Gx + _R, _GY + _R).
        Dim x As Integer = CInt(_Gx + _R + Math.Cos(a) * 150), y As Integer = CInt(_GY + _R + Math.Sin(a) * 150)
        ' A 6×6 square from that point is searched, so a block edge or smoothed pixel does not
        ' make the check miss.
        For dx As Integer = 0 To 5
            For dy As Integer = 0 To 5
                If bmp.GetPixel(x + dx, y + dy).ToArgb() = c.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

End Class
