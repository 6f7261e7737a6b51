' Mouse work on the dial: the dial's MouseDown/MouseMove/MouseUp feed the pointer
' worker _BGW_Pnt, whose results land in 予定データ; and the rules the gestures rest on.
Imports System.Reflection
Imports System.Threading
Imports System.Data.SQLite

Public Class MouseTests
    Implements IDisposable

    ' A hover left pending would act on the next test's dial.
    Public Sub Dispose() Implements IDisposable.Dispose
        _Form_Graf._Tim_Hov.Stop()
    End Sub

    Private Shared ReadOnly Day As New Date(2024, 5, 10)
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Stands for the UI thread's message loop: the worker's reports wait here, in order, until the
    ''' test thread runs them.
    ''' </summary>
    Private Class LoopContext
        Inherits SynchronizationContext
        Public ReadOnly Posts As New Concurrent.ConcurrentQueue(Of KeyValuePair(Of SendOrPostCallback, Object))
        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            Posts.Enqueue(New KeyValuePair(Of SendOrPostCallback, Object)(d, state))
        End Sub
    End Class
    Private Shared ReadOnly Ctx As New LoopContext

    Private Shared Sub Setup()
        Fresh()
        ' The dial and the settings as the program starts with them.
        _Gx = 20 : _GY = 20 : _R = 205 : _DayMin = 1440 : _AlignTime = 5 : _SelItemCd = 1
        _InzItem()
        _SelDt = Day
        _AlwDft = False
        _ResetMode()
        _ReadScd()
        ' The form's Load starts the worker; its reports go through the context it starts under.
        If Not _Form_Graf._BGW_Pnt.IsBusy Then
            Dim prev As SynchronizationContext = SynchronizationContext.Current
            SynchronizationContext.SetSynchronizationContext(Ctx)
            GetType(Form_Graf).GetMethod("Me_Load", Flags).Invoke(_Form_Graf, {_Form_Graf, EventArgs.Empty})
            SynchronizationContext.SetSynchronizationContext(prev)
        End If
    End Sub

    ''' <summary>The dial point at the given hour, 150 px out from the centre.</summary>
    Private Shared Function Pt(ByVal hour As Double) As Point
        Dim a As Double = hour * Math.PI / 12
        Return New Point(_Gx + _R + CInt(150 * Math.Sin(a)), _GY + _R - CInt(150 * Math.Cos(a)))
    End Function

    ''' <summary>Raises MouseDown, MouseMove or MouseUp on the dial, as a real pointer would.</summary>
    Private Shared Sub Mouse(ByVal kind As String, ByVal p As Point, Optional ByVal btn As MouseButtons = MouseButtons.Left)
        GetType(Control).GetMethod("OnMouse" & kind, Flags).Invoke(_Form_Graf._PB, {New MouseEventArgs(btn, 1, p.X, p.Y, 0)})
    End Sub

    Private Shared Sub Click(ByVal hour As Double)
        Mouse("Move", Pt(hour), MouseButtons.None)
        Mouse("Down", Pt(hour))
        Mouse("Up", Pt(hour))
    End Sub

    Private Shared Sub Drag(ByVal fromHour As Double, ByVal toHour As Double)
        Mouse("Down", Pt(fromHour))
        For i As Integer = 1 To 6
            Mouse("Move", Pt(fromHour + (toHour - fromHour) * i / 6))
        Next
        Mouse("Up", Pt(toHour))
    End Sub

    ''' <summary>The day's rows of 予定データ as "dd HH:mm-dd HH:mm/item", in start order.</summary>
    Private Shared Function Rows() As String
        Dim l As New List(Of String)
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand("Select 開始日時,終了日時,アイテムNo From 予定データ Order By 開始日時", con)
            con.Open()
            Using r As SQLiteDataReader = cmd.ExecuteReader()
                While r.Read()
                    l.Add(r.GetDateTime(0).ToString("dd HH:mm") & "-" & r.GetDateTime(1).ToString("dd HH:mm") & "/" & r.GetInt32(2).ToString)
                End While
            End Using
        End Using
        Return String.Join(" ", l)
    End Function

    ''' <summary>Runs the worker's reports until the check holds and the worker has nothing left.</summary>
    Private Shared Sub WaitUntil(ByVal check As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim p As KeyValuePair(Of SendOrPostCallback, Object)
        Dim idle As Integer = 0
        Do While idle < 5 AndAlso sw.ElapsedMilliseconds < 10000
            Thread.Sleep(20)
            idle += 1
            While Ctx.Posts.TryDequeue(p)
                p.Key.Invoke(p.Value)
                idle = 0
            End While
            If Not check() OrElse _Q_Pnt.Count > 0 Then idle = 0
        Loop
    End Sub

    Private Shared Sub WaitRows(ByVal expected As String)
        WaitUntil(Function() Rows() = expected)
        Assert.Equal(expected, Rows())
    End Sub

    <Fact>
    Public Sub AddResizeMoveAndHoverWithTheMouseOnTheDial()
        Setup()
        ' Add: a press at the start and one at the end of an empty part of the dial.
        Click(9) : Mouse("Move", Pt(10), MouseButtons.None) : Click(11)
        WaitRows("10 09:00-10 11:00/1")
        Click(12) : Click(15)
        WaitRows("10 09:00-10 11:00/1 10 12:00-10 15:00/1")
        ' An end edge dragged past the next block stops at its start.
        Drag(11, 12.5)
        WaitRows("10 09:00-10 12:00/1 10 12:00-10 15:00/1")
        ' The shared edge of two touching blocks moves both.
        Drag(12, 13)
        WaitRows("10 09:00-10 13:00/1 10 13:00-10 15:00/1")
        ' A press in a block that moves 4 px is a click; moving on with no button held only hovers.
        Mouse("Down", Pt(14)) : Mouse("Move", Pt(14) + New Size(3, 3)) : Mouse("Up", Pt(14) + New Size(3, 3))
        Mouse("Move", Pt(17), MouseButtons.None)
        Dim hov As FieldInfo = GetType(Form_Graf).GetField("_HovStartPnt", Flags)
        WaitUntil(Function() CType(hov.GetValue(_Form_Graf), Point) = Pt(17))
        Assert.Equal(Pt(17), CType(hov.GetValue(_Form_Graf), Point))
        Assert.False(_InTimeMove)
        ' Beyond 6 px the whole block follows the pointer.
        Drag(14, 16)
        WaitRows("10 09:00-10 13:00/1 10 15:00-10 17:00/1")
    End Sub

    ' A drag held still starts no hover, whose tick would end it: the release still moves the edge.
    <Fact>
    Public Sub ADragHeldStillIsKept()
        Setup()
        _AdScd(Day.AddHours(9), Day.AddHours(11), 1, 0, 0, "", "", "", 0, "")
        Mouse("Down", Pt(11))
        Mouse("Move", Pt(11.5))
        Mouse("Move", Pt(12))
        WaitUntil(Function() True)
        Assert.False(_Form_Graf._Tim_Hov.Enabled)
        Mouse("Up", Pt(12))
        WaitRows("10 09:00-10 12:00/1")
    End Sub

    ' A hover that ends an add (start set, end pending) adds the block with the actions chosen in
    ' the panel, as the Add button does, and acts only once.
    <Fact>
    Public Sub HoverEndingAnAdd_TakesTheChosenActions()
        Setup()
        _Form_Graf._UD_StartTime.IntTime = 120000
        _Form_Graf._CbBx_Act_Start.SelectedValue = 9
        _Form_Graf._CbBx_Act_End.SelectedValue = 3
        _InAddMode = True : _InStartTime = False
        GetType(Form_Graf).GetField("_HovStartPnt", Flags).SetValue(_Form_Graf, Pt(15))
        _Form_Graf._Tim_Hov.Start()
        Raise(_Form_Graf, "_Tim_Hov_Tick")
        _InAddMode = False
        Assert.False(_Form_Graf._Tim_Hov.Enabled)
        Assert.Equal("10 12:00-10 15:00/1", Rows())
        Assert.Equal({"9|3"}, TestDb.Rows("Select 開始時動作,終了時動作 From 予定データ"))
    End Sub

    ' A block that sleeps and wakes at its start shows its wake-up time, also when that action is
    ' chosen again, and keeps it when changed.
    <Fact>
    Public Sub SleepBlockKeepsItsWakeUpTimeWhenChanged()
        Setup()
        _AdScdNew(Day.AddHours(15), Day.AddHours(18), 3, 8, 0, "07:30", "", "作業", 0, "")
        _ReadScd()
        _SelIdx = 0
        _ItemSel(0)
        _Form_Graf._CbBx_Act_Start.SelectedValue = 0
        _Form_Graf._CbBx_Act_Start.SelectedValue = 8
        Assert.Equal(73000, _Form_Graf._UD_Resume.IntTime)

        Raise(_Form_Graf, "_B_Upd_Click")

        Assert.Equal({"07:30"}, TestDb.Rows("Select 開始時動作データ From 予定データ"))
    End Sub

    <Fact>
    Public Sub MovesFasterThanTheWorker_AreEachHandledOnce()
        Setup()
        WaitUntil(Function() True)
        For i As Integer = 1 To 50000
            Mouse("Move", Pt(17), MouseButtons.None)
        Next
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While _Q_Pnt.Count > 0 AndAlso sw.ElapsedMilliseconds < 10000 : Thread.Sleep(10) : Loop
        Thread.Sleep(200)
        ' Each move with no gesture under way reports the hover and the guide redraw.
        Assert.Equal(100000, Ctx.Posts.Count)
        Dim p As KeyValuePair(Of SendOrPostCallback, Object)
        While Ctx.Posts.TryDequeue(p) : End While
    End Sub

    <Fact>
    Public Sub ItemButtonDroppedOnTheDialSetsTheSelectedBlocksItem()
        Setup()
        ' All 20 items are taken into use.
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand("Update アイテムマスター Set アイテム名 = '項目' || アイテムNo, 有効 = 1", con)
            con.Open() : cmd.ExecuteNonQuery()
        End Using
        _InzItem()
        _AdScd(Day.AddHours(7), Day.AddHours(10), 1, 0, 0, "", "", "", 0, "")
        ' A click in the block selects it.
        Click(8.5)
        WaitUntil(Function() _SelIdx = 0)
        Dim btn As RadioButton = _Form_Graf._TglB_20
        Dim onMouse = Sub(kind As String) GetType(Control).GetMethod("OnMouse" & kind, Flags).Invoke(btn, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        onMouse("Down")
        onMouse("Move")
        ' The hatched box of item 20, framed in red, is drawn on the dial while the button is dragged.
        Assert.True(_ItemDrag)
        Assert.Equal(20, _SelItemCd)
        Using bmp As New Bitmap(_ItemLoc.X + 80, _ItemLoc.Y + 30), g As Graphics = Graphics.FromImage(bmp)
            GetType(Form_Graf).GetMethod("_PB_Paint", Flags).Invoke(_Form_Graf, {_Form_Graf._PB, New PaintEventArgs(g, New Rectangle(Point.Empty, bmp.Size))})
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(_ItemLoc.X + 35, _ItemLoc.Y).ToArgb)
        End Using
        onMouse("Up")
        Assert.Equal("10 07:00-10 10:00/20", Rows())
        Assert.False(_ItemDrag)
    End Sub

    <Theory>
    <InlineData(14, 15, "13:00-14:00")>
    <InlineData(13, 18, "14:00-15:00")>
    <InlineData(13, 7, "10:00-11:00")>
    Public Sub MovedBlock_StopsAtItsNeighbours(ByVal fromHour As Double, ByVal toHour As Double, ByVal expected As String)
        Setup()
        _AdScd(Day.AddHours(8), Day.AddHours(10), 1, 0, 0, "", "", "", 0, "")
        _AdScd(Day.AddHours(12), Day.AddHours(13), 1, 0, 0, "", "", "", 0, "")
        _AdScd(Day.AddHours(15), Day.AddHours(17), 1, 0, 0, "", "", "", 0, "")
        _SelIdx = 1 : _ModBlkIdx1 = 1 : _InTimeMove = True
        _StartDeg = _Pnt2Deg(Pt(fromHour).X, Pt(fromHour).Y)
        _TimeMove3(Pt(toHour).X, Pt(toHour).Y)
        Assert.Equal(expected, _VStartDtTm1.ToString("HH:mm") & "-" & _VEndDtTm1.ToString("HH:mm"))
    End Sub

    <Theory>
    <InlineData(False, "10 02:00-10 22:00/1")>
    <InlineData(True, "10 22:00-11 02:00/1")>
    Public Sub SecondPressWithCtrl_PutsTheEndOnTheOtherSideOfMidnight(ByVal ctrl As Boolean, ByVal expected As String)
        Setup()
        Dim dwn As MethodInfo = GetType(Form_Graf).GetMethod("_BtnDwn", Flags)
        Dim up As MethodInfo = GetType(Form_Graf).GetMethod("_BtnUp", Flags)
        dwn.Invoke(_Form_Graf, {Pt(22), False})
        up.Invoke(_Form_Graf, {Pt(22), False})
        dwn.Invoke(_Form_Graf, {Pt(2), ctrl})
        up.Invoke(_Form_Graf, {Pt(2), ctrl})
        WaitRows(expected)
    End Sub

End Class
