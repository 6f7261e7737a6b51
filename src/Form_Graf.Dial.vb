' Handles mouse, drag-and-drop, paint and timer events on the dial picture box _PB. Mouse down and
' up with the left button, and every move, are packed with the Ctrl state into the locked queue
' _Q_Pnt by _PntPut. The background worker _BGW_Pnt drains that queue into _BtnDwn, _BtnMov and
' _BtnUp. Its numbered progress reports are turned into selection, move, update and redraw calls
' in _BW_Pnt_ProgressChanged. A hover point reported this way restarts _Tim_Hov, whose tick
' selects at the resting point. Double-clicking a block opens a small editor for that schedule's
' comment or sub-data beside its arc and writes the result back.
Imports System.ComponentModel
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form

#Region "Mouse UpDown"


    ''' <summary>
    ''' Opens an editor for the block under the pointer. The point is mapped to a schedule index,
    ''' and anything outside 0 to _ScdCnt-1 does nothing. The index is then selected, the dial
    ''' redrawn and the popup placed along the bisector of the block's arc. The item's _ItemSub
    ''' picks one of four editors. On any result but Cancel the schedule is written with _UpdScd and
    ''' the month is reread with _ReadMonth(False).
    ''' </summary>
    Private Sub _PB_DoubleClick(sender As Object, e As EventArgs) Handles _PB.DoubleClick ' クラス名.イベント名
        Try
            _ResetMode()

            _Form_Cmnt._T_Cmt.Text = ""

            ' The double-click event carries no location, so the current cursor position, which is
            ' in screen coordinates, is mapped into the picture box.
            Dim Pnt As Point = _PB.PointToClient(Cursor.Position)

            Dim Nx As Integer = _Pnt2Block(Pnt.X, Pnt.Y)

            If Nx < 0 OrElse Nx >= _ScdCnt Then
                Exit Sub
            Else
                _ItemSel(Nx)
            End If

            ' _InSub stays True while the modal editor is open. It is cleared in Finally on every
            ' exit, including the early Exit Sub and any exception.
            _InSub = True

            _Graf()

            _SelIdx = Nx
            Dim StartMin As Integer '開始時刻(0:00からの経過時間、分単位)
            Dim EndMin As Integer '終了時刻(0:00からの経過時間、分単位)

            ' A start later than the end marks a block that crosses midnight, with 2400 used as
            ' the end of the day. If the block began on a day before _SelDt, only its part from
            ' 0:00 to its end belongs on this dial. Otherwise the part from its start to the end
            ' of the day is used.
            If _Scd(_SelIdx)._TimeS1 > _Scd(_SelIdx)._TimeS2 Then
                If _Scd(_SelIdx)._DtTm1.Date < _SelDt Then
                    StartMin = 0
                    EndMin = _IntTimeS2Min(_Scd(_SelIdx)._TimeS2)
                Else
                    StartMin = _IntTimeS2Min(_Scd(_SelIdx)._TimeS1)
                    EndMin = _IntTimeS2Min(2400)
                End If
            Else
                StartMin = _IntTimeS2Min(_Scd(_SelIdx)._TimeS1)
                EndMin = _IntTimeS2Min(_Scd(_SelIdx)._TimeS2)
            End If

            ' Subtracting 90 turns the angle so that 0:00 points up, because screen angles start
            ' at three o'clock and grow clockwise with Y pointing down.
            Dim Rdeg As Integer = _Min2Deg(StartMin) - 90 '開始時刻=0:00としたときの、開始時刻の角度(度(360度が23時間59分))
            Dim Redg As Integer = _Min2Deg(EndMin) - 90 '開始時刻=0:00としたときの、終了時刻の角度(度(360度が23時間59分))
            Dim WDeg As Integer = Redg - Rdeg '開始-終了時刻の秒数を角度に変換(24H = 360度)
            ' An arc that passes the top of the dial gives a negative width, and adding 360 keeps
            ' the midpoint on the arc. For example, start 80 and end 20 give -60, then 300, so
            ' CDeg = 80 + 150 = 230.
            If WDeg < 0 Then WDeg += 360
            Dim CDeg As Integer = Rdeg + WDeg \ 2 '真ん中の時刻の角度

            ' The popup anchor lies 0.6 of the radius out from the point _Gx + _R along CDeg, and
            ' Yp is raised a further 10 pixels.
            Dim Xp As Integer = _Gx + _R + CInt(Math.Cos(CDeg * Math.PI / 180) * Int(_R * 0.6)) '予定表示位置の座標
            Dim Yp As Integer = _Gx + _R + CInt(Math.Sin(CDeg * Math.PI / 180) * Int(_R * 0.6)) - 10 '予定表示位置の座標

            ' Item codes stored in _Scd are 1-based, hence the -1 when indexing _Item.
            Select Case _Item(_Scd(_SelIdx)._Item - 1)._ItemSub
                Case 0 'コメント
                    Dim F As Form_Cmnt = _Form_Cmnt
                    F._T_Cmt.Text = _Scd(_SelIdx)._Comment

                    F.Location = _PB.PointToScreen(New Point(Xp - 70, Yp))

                    ' Only Cancel discards the edit. The comment case and the three sub-data cases
                    ' pass different final flags to _UpdScd.
                    If F.ShowDialog <> DialogResult.Cancel Then
                        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", F._T_Cmt.Text, 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", False, False, True, False)
                        _ReadMonth(False)
                    End If
                    F = Nothing

                Case 1 'チェックボックス
                    Dim F As Form_Sub_Bool = _Form_Sub_Bool
                    F._ChkB_Sub.Text = _Item(_Scd(_SelIdx)._Item - 1)._ItemSubTxt
                    ' Stored sub-data is compared case-insensitively here, but it is always
                    ' written back as "Yes" or "No".
                    If _Scd(_SelIdx)._SubData.ToLower = "yes" Then
                        F._ChkB_Sub.Checked = True
                    Else
                        F._ChkB_Sub.Checked = False
                    End If
                    ' The form takes the checkbox width, so subtracting half of it centres the
                    ' popup on the anchor.
                    F.Width = F._ChkB_Sub.Width

                    F.Location = _PB.PointToScreen(New Point(Xp - CInt(F.Width / 2), Yp))

                    If F.ShowDialog <> DialogResult.Cancel Then
                        Dim SubData As String
                        If F._ChkB_Sub.Checked Then
                            SubData = "Yes"
                        Else
                            SubData = "No"
                        End If
                        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", "", 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, SubData, False, False, False, True)
                        _ReadMonth(False)
                    End If
                    F = Nothing

                Case 2 'ｱｯﾌﾟﾀﾞｳ数字
                    Dim F As Form_Sub_Num = _Form_Sub_Num
                    F._L_Sub.Text = _Item(_Scd(_SelIdx)._Item - 1)._ItemSubTxt
                    ' _ChgInt turns the stored sub-data text into the number shown in the up-down
                    ' control.
                    F._UD_Sub.Value = _ChgInt(_Scd(_SelIdx)._SubData)
                    ' The up-down sits right after the label, and the form is made 100 pixels
                    ' wider than the label to hold it.
                    F._UD_Sub.Location = New Point(F._L_Sub.Width, 0)

                    F.Location = _PB.PointToScreen(New Point(Xp - CInt(F.Width / 2), Yp))
                    F.Width = F._L_Sub.Width + 100

                    If F.ShowDialog <> DialogResult.Cancel Then
                        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", "", 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, F._UD_Sub.Value.ToString, False, False, False, True)
                        _ReadMonth(False)
                    End If
                    F = Nothing

                Case 3 'ﾃｷｽﾄ
                    Dim F As Form_Sub_Text = _Form_Sub_Text
                    F._L_Sub.Text = _Item(_Scd(_SelIdx)._Item - 1)._ItemSubTxt
                    F._TB_Sub.Text = _Scd(_SelIdx)._SubData
                    ' Same layout as the numeric editor, but 200 pixels are left for the text box.
                    F._TB_Sub.Location = New Point(F._L_Sub.Width, 0)

                    F.Location = _PB.PointToScreen(New Point(Xp - CInt(F.Width / 2), Yp))
                    F.Width = F._L_Sub.Width + 200

                    If F.ShowDialog <> DialogResult.Cancel Then
                        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", "", 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, F._TB_Sub.Text, False, False, False, True)
                        _ReadMonth(False)
                    End If
                    F = Nothing
            End Select

        Catch ex As Exception
            _LogOut(ex)
        Finally
            _InSub = False
        End Try
    End Sub

    Private Sub _PB_MouseDown(sender As Object, e As MouseEventArgs) Handles _PB.MouseDown ' クラス名.イベント名
        Try
            ' Only the left button works the dial; the right one opens the menu.
            If e.Button <> MouseButtons.Left Then Exit Sub
            ' A press ends the hover, so its timer cannot reset the add this press may begin.
            _Tim_Hov.Stop()
            ' The press location is recorded on the UI thread before the event is queued for the
            ' worker.
            _BtnDwnPnt = e.Location
            _PntPut("D", e.Location)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _PB_MouseMove(sender As Object, e As MouseEventArgs) Handles _PB.MouseMove ' クラス名.イベント名
        Try
            ' Moves go on with no button too: they draw the add guide and start the hover.
            _PntPut("M", e.Location)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _PB_MouseUp(sender As Object, e As MouseEventArgs) Handles _PB.MouseUp ' クラス名.イベント名
        Try
            If e.Button <> MouseButtons.Left Then Exit Sub
            _PntPut("U", e.Location)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Queues one pointer event with the Ctrl state for _BGW_Pnt and wakes it.
    ''' </summary>
    Private Sub _PntPut(ByVal _Opt As String, ByVal _P As Point)
        Try
            Dim _PS As _PntStrct
            _PS._Opt = _Opt
            _PS._Pnt = _P
            ' Ctrl is read when the event happens, not later when the worker gets to it.
            _PS._Ctrl = My.Computer.Keyboard.CtrlKeyDown
            SyncLock (_LockObj)
                _Q_Pnt.Enqueue(_PS)
                ' Pulse wakes the worker if it is blocked in Monitor.Wait. If the worker is busy,
                ' the pulse finds no waiter, but the worker still empties the queue before it
                ' waits again.
                Threading.Monitor.Pulse(_LockObj)
            End SyncLock
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _PB_MouseLeave(sender As Object, e As EventArgs) Handles _PB.MouseLeave ' クラス名.イベント名
        Try
            ' Stopping the timer here keeps a hover from firing after the pointer has left the
            ' dial.
            _Tim_Hov.Stop()

        Catch ex As Exception
            _LogOut(ex)

        End Try
    End Sub
#End Region

#Region "ドラッグ＆ドロップ"
    Private Sub _PB_DragEnter(sender As Object, e As DragEventArgs) Handles _PB.DragEnter
        Try
            ' Drags are ignored while either shift flag is set.
            If _ShiftedNxt OrElse _ShiftedPrv Then
                Exit Sub
            End If

            ' Only file lists are accepted, and only as copies. Any other data gets no drop
            ' effect.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If

            _InSelect = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _PB_DragDrop(sender As Object, e As DragEventArgs) Handles _PB.DragDrop
        Try
            ' e.X and e.Y are screen coordinates, so they are turned into picture-box coordinates
            ' before being passed on.
            Dim Pnt As Point = _PB.PointToClient(New Point(e.X, e.Y))

            If _ShiftedNxt OrElse _ShiftedPrv Then
                Exit Sub
            End If

            Dim Files() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

            If Files.Length > 0 Then
                ' Every dropped file is handed to _DropFile with the same drop point.
                For Each File As String In Files
                    _DropFile(File, Pnt.X, Pnt.Y)
                Next
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
#End Region

#Region "グラフ描画"
    Private Sub _PB_Paint(sender As Object, e As PaintEventArgs) Handles _PB.Paint
        Try


            ' The label of the item being dragged is drawn at _ItemLoc, but only while a drag is
            ' on and _SelItemCd is a valid 1-based item code.
            If _ItemDrag AndAlso _SelItemCd > 0 AndAlso _SelItemCd <= _Item.Count Then
                Dim BrushStyle As HatchStyle = HatchStyle.Percent80
                ' The hatch fills 80 percent with the item's background colour name and leaves the
                ' rest transparent.
                Using BP As New Pen(Color.Red, 3), BB As New SolidBrush(Color.Black), BS As New HatchBrush(BrushStyle, Color.FromName(_Item(_SelItemCd - 1)._ItemBCol), Color.Transparent)
                    e.Graphics.FillRectangle(BS, New Rectangle(_ItemLoc.X, _ItemLoc.Y, 70, 22))
                    e.Graphics.DrawString(_Item(_SelItemCd - 1)._ItemName, New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular), BB, _ItemLoc.X + 4, _ItemLoc.Y + 6)

                    ' The red border is drawn after the fill and the text, so it stays on top.
                    e.Graphics.DrawRectangle(BP, New Rectangle(_ItemLoc.X, _ItemLoc.Y, 70, 22))
                End Using

            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
#End Region

    Private Sub _Tim_Hov_Tick(sender As Object, e As EventArgs) Handles _Tim_Hov.Tick
        Try
            ' The hunt continues at the point where the pointer came to rest, not at its current
            ' position. A hover acts once, or each tick would clear the panel again.
            _Tim_Hov.Stop()
            _ItemSel(_HovStartPnt.X, _HovStartPnt.Y)

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _UD_StartTime_DateTimeChanged(sender As Object, e As OzUD.DateTimeChangedEventArgs) Handles _UD_EndTime.DateTimeChanged, _UD_StartTime.DateTimeChanged
        Try
            Dim UD As OzUD.OzUD = CType(sender, OzUD.OzUD)
            ' Both up-down controls share this handler, so the sender's Name tells start from end.
            If UD.Name = "_UD_StartTime" Then
                ' Mod 10000 keeps the last four digits of IntDate, and "00/00" splits them into
                ' two pairs, so 1234 shows as 12/34.
                _TT_Graf.SetToolTip(_L_01, (UD.IntDate Mod 10000).ToString("00/00"))
            Else
                _TT_Graf.SetToolTip(_L_02, (UD.IntDate Mod 10000).ToString("00/00"))
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _UD_Resume_DateTimeChanged(sender As Object, e As OzUD.DateTimeChangedEventArgs) Handles _UD_Resume.DateTimeChanged
        Try

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#Region "_BGW_Pnt"
    ''' <summary>
    ''' Loops until cancellation is pending. Each pass waits on _LockObj only while the queue is
    ''' empty, then drains it and dispatches each event by its code: D, M or U.
    ''' </summary>
    Private Sub _BW_Pnt_DoWork(sender As Object, e As DoWorkEventArgs) Handles _BGW_Pnt.DoWork
        Try
            Dim Stp As Boolean
            Dim CtrlOn As Boolean


            Do
                If _BGW_Pnt.CancellationPending Then
                    Stp = True
                    e.Cancel = True
                    Exit Sub
                End If

                SyncLock (_LockObj)
                    ' Wait releases _LockObj and blocks until another thread pulses it.
                    ' Cancellation is only seen after such a wake-up. Events queued while the
                    ' worker was busy (their pulse found no waiter) are taken without waiting.
                    If _Q_Pnt.Count = 0 Then Threading.Monitor.Wait(_LockObj) ' オブジェクトの開放を待つ
                End SyncLock

                While _Q_Pnt.Count > 0
                    ' The mouse handlers enqueue on the UI thread, so taking an event holds the lock too.
                    SyncLock (_LockObj)
                        _WkStrct_Pnt = _Q_Pnt.Dequeue
                    End SyncLock
                    _WkPnt = _WkStrct_Pnt._Pnt
                    CtrlOn = _WkStrct_Pnt._Ctrl
                    ' When _DBVer is below 6, the Ctrl state is dropped for every event.
                    If _DBVer < 6 Then CtrlOn = False
                    Select Case _WkStrct_Pnt._Opt
                        Case "D"
                            _BtnDwn(_WkPnt, CtrlOn)
                        Case "M"
                            _BtnMov(_WkPnt, CtrlOn)
                        Case "U"
                            _BtnUp(_WkPnt, CtrlOn)
                        ' Events with any other code are discarded.
                        Case Else
                    End Select
                End While

            Loop Until Stp

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, so the worker's UI work is done
    ''' here and not in DoWork. Codes 1 to 6 and 10 carry a Point in UserState, while 7 to 9 carry
    ''' none. Codes 6 and 10 differ only in the last argument to _UpdBlock.
    ''' </summary>
    Private Sub _BW_Pnt_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles _BGW_Pnt.ProgressChanged
        Try
            Dim P As Point
            Select Case e.ProgressPercentage
                Case 1
                    P = CType(e.UserState, Point)
                    _ItemSel(P.X, P.Y)
                Case 2
                    P = CType(e.UserState, Point)
                    _HovMark(P.X, P.Y)
                Case 3
                    P = CType(e.UserState, Point)
                    _TimeMove(P.X, P.Y)
                Case 4
                    P = CType(e.UserState, Point)
                    _TimeMove2(P.X, P.Y)
                Case 5
                    P = CType(e.UserState, Point)
                    _TimeMove3(P.X, P.Y)
                Case 6
                    P = CType(e.UserState, Point)
                    _UpdBlock(P.X, P.Y, False)
                Case 7
                    _Graf()
                Case 8
                    _Graf2()
                Case 9
                    _PB.Invalidate()
                Case 10
                    P = CType(e.UserState, Point)
                    _UpdBlock(P.X, P.Y, True)
                Case Else
            End Select
            ' _LastOpe is cleared after every report, whatever its code.
            _LastOpe = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reached through progress code 2 for each hover point. Repeating the same point leaves the
    ''' timer running so it can tick. A new point restarts the full interval, because Stop then
    ''' Start resets it.
    ''' </summary>
    Private Sub _HovMark(ByVal _X As Integer, ByVal _Y As Integer)
        Try
            ' A pointer that moves on starts the hover time again from where it now rests.
            If _HovStartPnt.X <> _X OrElse _HovStartPnt.Y <> _Y Then
                _HovStartPnt = New Point(_X, _Y)
                _Tim_Hov.Stop()
                _Tim_Hov.Start()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
#End Region

End Class
