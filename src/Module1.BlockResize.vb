' Handles mouse-driven editing of the schedule blocks in _Scd. While a drag is in progress,
' _TimeMove2 turns the pointer into a clamped new start, a new end or a boundary between two
' blocks, and _TimeMove3 shifts a whole block by the pointer's angle; both only write the pending
' _VStartDtTm/_VEndDtTm fields. _UpdBlock then snaps those pending times to _AlignTime, commits
' them through _UpdScd or _AdScd according to the active mode flags, clears the drag state and
' redraws. _FillScd adds a block into the gap under the pointer, and _ResetMode abandons any
' interaction; every method logs exceptions through _LogOut instead of raising them.
Option Explicit On

Partial Friend Module Module1

    ''' <summary>
    ''' Called while an edge is dragged. _OnLEdge alone moves the start of block _ModBlkIdx1,
    ''' _OnTEdge alone moves its end, and both together move the boundary between blocks _ModBlkIdx1
    ''' and _ModBlkIdx2; nothing is stored until _UpdBlock.
    ''' </summary>
    Public Sub _TimeMove2(ByVal _X As Integer, ByVal _Y As Integer)

        Try
            If Not _OnLEdge AndAlso Not _OnTEdge Then Exit Sub
            If _ModBlkIdx1 < 0 OrElse _ModBlkIdx1 > _Scd.Count - 1 Then Exit Sub
            Dim __Ctrl As Boolean = My.Computer.Keyboard.CtrlKeyDown
            If _DBVer < 6 Then __Ctrl = False
            Dim __MinTm As Date
            Dim __MaxTm As Date
            ' In chase mode only the hour of __MinTm is used below, to push readings earlier than
            ' the window's start onto the next day.
            If _RqChase Then __MinTm = Now.AddHours(_ChaseSplit * -1) : __MaxTm = Now.AddHours(12 - _ChaseSplit)
            Dim _Dt As Date = _IntTimeL2Dt(_Pnt2IntTimeS(_X, _Y) * 100)
            ' The pointer yields only a time of day, so the day is chosen here: with a
            ' previous-shifted view a 14:00 reading lands on the prior day, and with a
            ' next-shifted view a 09:00 reading lands on the following day.
            If _RqChase Then
                If _Dt.Hour < __MinTm.Hour Then _Dt = _Dt.AddHours(24)
            ElseIf _FrcShiftPrv OrElse _ShiftedPrv Then
                If _Dt.Hour >= 12 Then _Dt = _Dt.AddDays(-1)
            ElseIf _FrcShiftNxt OrElse _ShiftedNxt Then
                If _Dt.Hour < 12 Then _Dt = _Dt.AddDays(1)
            Else
            End If
            ' Ctrl, honoured only from database version 6, moves the result a whole day across
            ' midnight: a morning time goes forward and an afternoon time goes back.
            If __Ctrl Then
                If _Dt.Hour < 12 Then
                    _Dt = _Dt.AddHours(24)
                Else
                    _Dt = _Dt.AddHours(-24)
                End If
            End If
            Dim _Top2Bot As Boolean
            If _OnLEdge AndAlso _OnTEdge Then _Top2Bot = True
            If Not _Top2Bot Then
                If _OnLEdge Then
                    ' The start is held between the previous block's end and this block's own end,
                    ' so blocks neither overlap nor invert.
                    If _ModBlkIdx1 > 0 AndAlso _Dt < _Scd(_ModBlkIdx1 - 1)._DtTm2 Then
                        _Dt = _Scd(_ModBlkIdx1 - 1)._DtTm2
                    End If
                    If _Dt > _Scd(_ModBlkIdx1)._DtTm2 Then _Dt = _Scd(_ModBlkIdx1)._DtTm2
                    _VStartDtTm1 = _Dt
                Else
                    ' On version 5 databases an end dropped exactly at 00:00 is treated as the
                    ' following midnight.
                    If _DBVer = 5 AndAlso _Dt.Hour = 0 AndAlso _Dt.Minute = 0 Then _Dt = _Dt.AddDays(1)
                    ' The end is held between this block's start and the next block's start.
                    If _ModBlkIdx1 < _ScdCnt - 1 AndAlso _Dt > _Scd(_ModBlkIdx1 + 1)._DtTm1 Then
                        _Dt = _Scd(_ModBlkIdx1 + 1)._DtTm1
                    End If
                    If _Dt < _Scd(_ModBlkIdx1)._DtTm1 Then _Dt = _Scd(_ModBlkIdx1)._DtTm1
                    _VEndDtTm1 = _Dt
                End If
            Else
                ' Boundary drag: _Dt is held between the first block's start and the second
                ' block's start. Before the first block's end, only the first block's end moves;
                ' otherwise the first keeps its end and the second starts at _Dt. For example,
                ' with a 10:00 end and an 11:00 start, a 10:30 drop starts the second block at
                ' 10:30.
                If _ModBlkIdx2 > -1 AndAlso _ModBlkIdx2 < _Scd.Count Then
                    If _Dt < _Scd(_ModBlkIdx1)._DtTm1 Then _Dt = _Scd(_ModBlkIdx1)._DtTm1
                    If _Dt > _Scd(_ModBlkIdx2)._DtTm1 Then _Dt = _Scd(_ModBlkIdx2)._DtTm1
                    If _Dt < _Scd(_ModBlkIdx1)._DtTm2 Then
                        _VEndDtTm1 = _Dt
                        _VStartDtTm2 = _Scd(_ModBlkIdx2)._DtTm1
                    Else
                        _VEndDtTm1 = _Scd(_ModBlkIdx1)._DtTm2
                        _VStartDtTm2 = _Dt
                    End If
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    Public Sub _TimeMove3(ByVal _X As Integer, ByVal _Y As Integer)
        Try
            Dim __Ctrl As Boolean = My.Computer.Keyboard.CtrlKeyDown
            If _DBVer < 6 Then __Ctrl = False
            If Not _InTimeMove OrElse _ModBlkIdx1 = -1 Then Exit Sub
            If _SelIdx < 0 OrElse _SelIdx > _Scd.Count - 1 Then Exit Sub
            Dim _PntDeg As Integer = _Pnt2Deg(_X, _Y)
            ' VB Mod keeps the dividend's sign, so _D runs from -359 to 359. Ctrl swaps it for the
            ' same angle taken the other way round, so 90 becomes -270.
            Dim _D As Integer = (_PntDeg - _StartDeg) Mod 360
            If __Ctrl Then
                If _D < 0 Then
                    _D = _D + 360
                Else
                    _D = _D - 360
                End If
            End If
            Dim _Sft As Integer
            If _RqChase Then
                ' Degrees become minutes: with _DayMin at 1440, 90 degrees is 360 minutes, or 180
                ' in chase mode. Assigning the result to an Integer rounds away any fraction.
                _Sft = (_D / 360 * _DayMin) / 2
            Else
                _Sft = (_D / 360 * _DayMin)
            End If
            Dim __Sft As Boolean
            ' The shift is clamped so the block stays after the previous block's end and before
            ' the next block's start. The second test uses the shift already clamped by the first.
            If _SelIdx > 0 AndAlso _
                _Scd(_SelIdx)._DtTm1.AddMinutes(_Sft) < _Scd(_SelIdx - 1)._DtTm2 Then __Sft = True
            If __Sft Then _Sft = DateDiff(DateInterval.Minute, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx - 1)._DtTm2)
            __Sft = False
            If _SelIdx < _ScdCnt - 1 AndAlso _
                _Scd(_SelIdx)._DtTm2.AddMinutes(_Sft) > _Scd(_SelIdx + 1)._DtTm1 Then __Sft = True
            If __Sft Then _Sft = DateDiff(DateInterval.Minute, _Scd(_SelIdx)._DtTm2, _Scd(_SelIdx + 1)._DtTm1)
            'Move Start Time
            _VStartDtTm1 = _Scd(_SelIdx)._DtTm1.AddMinutes(_Sft)
            'Move End Time
            _VEndDtTm1 = _Scd(_SelIdx)._DtTm2.AddMinutes(_Sft)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _UpdBlock(ByVal _Idx1 As Integer, ByVal _Idx2 As Integer)
        Try
            _UpdBlockWk(_Idx1, _Idx2, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _UpdBlock(ByVal _Idx1 As Integer, ByVal _Idx2 As Integer, ByVal _Ctrl As Boolean)
        Try
            If _DBVer < 6 Then _Ctrl = False
            _UpdBlockWk(_Idx1, _Idx2, _Ctrl)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _UpdBlockWk(ByVal _Idx1 As Integer, ByVal _Idx2 As Integer, ByVal _Ctrl As Boolean)
        Try
            If _DBVer < 6 Then _Ctrl = False
            If _AlignTime <> 0 Then
                Dim _Over As Integer
                ' Times snap down to a multiple of _AlignTime minutes: with 15, a minute of 37
                ' leaves 7 over and becomes 30. Only the minute field is examined.
                _Over = _VStartDtTm1.Minute Mod _AlignTime
                If _Over <> 0 Then _VStartDtTm1 = _VStartDtTm1.AddMinutes(-_Over)
                _Over = _VEndDtTm1.Minute Mod _AlignTime
                If _Over <> 0 Then _VEndDtTm1 = _VEndDtTm1.AddMinutes(-_Over)
                _Over = _VStartDtTm2.Minute Mod _AlignTime
                If _Over <> 0 Then _VStartDtTm2 = _VStartDtTm2.AddMinutes(-_Over)
                _Over = _VEndDtTm2.Minute Mod _AlignTime
                If _Over <> 0 Then _VEndDtTm2 = _VEndDtTm2.AddMinutes(-_Over)
            End If
            ' The mode flags decide what is committed. Edge drags write one or both blocks, a time
            ' move writes the moved block, and add mode creates a new block. Each _UpdScd call
            ' passes the new times followed by the block's current start and end.
            If _OnLEdge OrElse _OnTEdge Then
                If _Idx1 > -1 AndAlso _Idx1 < _ScdCnt Then
                    _UpdScd(False, _VStartDtTm1, _VEndDtTm1, 0, 0, 0, "", "", "", 0, _
                            _Scd(_Idx1)._DtTm1, _Scd(_Idx1)._DtTm2, "", True, False, False, False)
                End If
                If _Idx2 > -1 AndAlso _Idx2 < _ScdCnt Then
                    _UpdScd(False, _VStartDtTm2, _VEndDtTm2, 0, 0, 0, "", "", "", 0, _
                            _Scd(_Idx2)._DtTm1, _Scd(_Idx2)._DtTm2, "", True, False, False, False)
                End If
                _ItemSel(_VStartDtTm1)
            ElseIf _InTimeMove Then
                If _Idx1 > -1 AndAlso _Idx1 < _ScdCnt Then
                    _UpdScd(False, _VStartDtTm1, _VEndDtTm1, 0, 0, 0, "", "", "", 0, _
                            _Scd(_Idx1)._DtTm1, _Scd(_Idx1)._DtTm2, "", True, False, False, False)
                    _ItemSel(_VStartDtTm1)
                End If
            ElseIf _InAddMode Then
                ' With Ctrl, an added block whose end reads before its start is taken to cross
                ' midnight, so its end moves a day on.
                If _Ctrl AndAlso _VStartDtTm1 > _VEndDtTm1 Then _VEndDtTm1 = _VEndDtTm1.AddDays(1)
                ' Converting a memo carries the comment text into the new block and then deletes
                ' that memo.
                If _InMemoCvt Then
                    _AdScd(_VStartDtTm1, _VEndDtTm1, _SelItemCd, 0, 0, "", "", _Form_Graf._TB_Comment.Text, 0, "")
                    _DelMemo(_Form_Graf._TB_Comment.Text)
                    _InMemoCvt = False
                Else
                    _AdScd(_VStartDtTm1, _VEndDtTm1, _SelItemCd, 0, 0, "", "", "", 0, "")
                End If
                _ItemSel(_VStartDtTm1)
            End If
            ' The pending values are used by the commits above, so the interaction state is
            ' cleared only afterwards; _Graf2 then redraws.
            _ModBlkSide = -1
            _ModBlkIdx1 = -1
            _ModBlkIdx2 = -1
            _StartDeg = 0
            _OnLEdge = False
            _OnTEdge = False
            _AlwDrag = False
            _InBlock = False
            _InTimeMove = False
            _DrwBdr = False
            _InAddMode = False
            _InSelect = False
            _VStartDtTm1 = _NullDate
            _VEndDtTm1 = _NullDate
            _VStartDtTm2 = _NullDate
            _VEndDtTm2 = _NullDate

            _Graf2()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _FillScd(ByVal _X As Integer, ByVal _Y As Integer)
        Try
            ' A gap needs at least two blocks.
            If _Scd.Count < 2 Then Exit Sub
            Dim _Idx1 As Integer
            Dim _Idx2 As Integer
            Dim _f1 As Boolean
            Dim _f2 As Boolean
            Dim _Deg As Integer = _Pnt2Deg(_X, _Y)
            Dim _Min As Integer = _Deg2Min(_Deg)
            ' _Idx1 ends as the last block ending before the pointer's minute, and _Idx2 as the
            ' first block starting after it. With blocks 08:00-09:00 and 10:00-11:00 and the
            ' pointer at 09:30 (570), they become 0 and 1, and 09:00-10:00 is added.
            For _I = 0 To _Scd.Count - 1
                If _IntTimeS2Min(_Scd(_I)._TimeS2) < _Min Then
                    _f1 = True
                    _Idx1 = _I
                End If
                If _IntTimeS2Min(_Scd(_I)._TimeS1) > _Min Then
                    _f2 = True
                    _Idx2 = _I
                    Exit For
                End If
            Next
            ' Only the gap between two neighbouring blocks is filled. A pointer inside a block,
            ' before the first block or after the last block finds no pair and adds nothing.
            If _f1 AndAlso _f2 AndAlso _Idx2 = _Idx1 + 1 Then _AdScd(_Scd(_Idx1)._DtTm2, _Scd(_Idx2)._DtTm1, _SelItemCd, 0, 0, "", "", "" _
                  , 0, "")
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Abandons any interaction without saving. It clears every mode flag, block index, pending
    ''' time and the selection, then restores the cursor, the time-field colours and the status text
    ''' before refreshing.
    ''' </summary>
    Public Sub _ResetMode()
        Try
            _DrwBdr = False
            _AlwDrag = False
            _DscdItemClk = False
            _InTimeMove = False
            _InAddMode = False
            _InMemoAdd = False
            _InSelect = False
            _ItemDrag = False
            _OnLEdge = False
            _OnTEdge = False
            _InBlock = False
            _InStartTime = False
            _InMemoCvt = False
            _ModBlkIdx1 = -1
            _ModBlkIdx2 = -1
            _ModBlkSide = -1
            _StartDeg = 0
            _VStartDtTm1 = _NullDate
            _VEndDtTm1 = _NullDate
            _VStartDtTm2 = _NullDate
            _VEndDtTm2 = _NullDate
            _SelIdx = -1
            _Form_Graf._PB.Cursor = Cursors.Default
            _Form_Graf._UD_StartTime.BackColor = Color.White
            _Form_Graf._UD_EndTime.BackColor = Color.White
            _Form_Base._Sts.Text = ""
            _Form_Graf.Refresh()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
