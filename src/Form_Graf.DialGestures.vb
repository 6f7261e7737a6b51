' Handles mouse press, move and release on a picture box that shows schedule blocks, turning each
' point into a time and an angle. A press hit-tests the blocks in _Scd to choose one of three
' gestures: resizing at a block edge, moving a whole block, or adding a new block by clicking its
' start and then its end. Move and release then preview and commit that gesture. The three
' handlers share form-level flags (_OnLEdge, _OnTEdge, _InBlock, _AlwDrag, _InTimeMove,
' _InAddMode, _InStartTime) and leave drawing and committing to _BGW_Pnt through numeric
' ReportProgress codes. _BtnDwn must therefore run first, because it sets those flags.
Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' BTN DOWN
    ''' </summary>
    Private Sub _BtnDwn(ByVal _WkPnt As Point, ByVal _Ctrl As Boolean)
        Try
            Dim _ChDT1, _ChDT2 As Date
            If _RqChase = True Then
                ' _ChDT1 is now minus _ChaseSplit hours. For example, at 22:00 with a split of 2
                ' it is 20:00, and the add-mode branches below compare picked hours against it.
                _ChDT1 = Now.AddHours(_ChaseSplit * -1)
                _ChDT2 = Now.AddHours(12 - _ChaseSplit)
            End If

            ' _CurIntTimeS starts as the raw time under the pointer, and the hit test may snap it
            ' to a block's start or end. _CurTime keeps the raw value for every comparison.
            _CurIntTimeS = _Pnt2IntTimeS(_WkPnt.X, _WkPnt.Y)
            _StartDeg = _Pnt2Deg(_WkPnt.X, _WkPnt.Y)
            Dim _CurTime As Integer = _CurIntTimeS


            _OnLEdge = False
            _OnTEdge = False
            _InSelect = False
            _DrwBdr = False
            _InBlock = False

            Dim _STime, _ETime As Integer

            ' Each block is tested against the raw time. Its end gets 2400 added when it runs past
            ' midnight, so 2200 to 0200 is tested as 2200 to 2600.
            For _CS As Integer = 0 To _ScdCnt - 1

                Dim _STEAry() As Integer = _BlockTimeMod(_Scd(_CS))
                If _STEAry Is Nothing = True Then Continue For
                _STime = _STEAry(0) : _ETime = _STEAry(1)
                If _STime > _ETime Then _ETime += 2400

                ' Each edge has a window of -15/+15 passed to _ChkRange. If a start edge is found
                ' after an end edge is already set, the press sits on a boundary shared by two
                ' blocks and the scan stops with both flags set.
                If _ChkRange(_STime, -15, 15, _CurTime) Then 'BLOCK TOP > DRAG START TIME
                    _OnLEdge = True
                    _CurIntTimeS = _STime Mod 2400
                    If _OnTEdge = True Then Exit For

                ElseIf _ChkRange(_ETime, -15, 15, _CurTime) Then 'BLOCK BOT > DRAG END TIME
                    _OnTEdge = True
                    _CurIntTimeS = _ETime Mod 2400

                ElseIf _ChkRange(_STime, _ETime, _CurTime) Then
                    _InBlock = True
                    _CurIntTimeS = _STime Mod 2400
                    Exit For
                ElseIf _OnTEdge = True Then
                    ' Once an end edge has been seen, a later block that neither touches nor
                    ' contains the point ends the scan.
                    Exit For

                End If
            Next

            ' This second pass finds which block owns the snapped edge time. A block ending there
            ' becomes _ModBlkIdx1 with side 2, and a block starting there becomes _ModBlkIdx2.
            ' Without an ending block, the starting block becomes _ModBlkIdx1 with side 1.
            If _OnLEdge = True OrElse _OnTEdge = True Then
                _InSelect = True
                _InAddMode = False

                _ModBlkIdx1 = -1
                _ModBlkIdx2 = -1

                _ModBlkSide = 1
                _VStartDtTm1 = _NullDate : _VEndDtTm1 = _NullDate : _VStartDtTm2 = _NullDate : _VEndDtTm2 = _NullDate
                Dim _PriIdx As Integer = -1

                For _CS As Integer = 0 To _ScdCnt - 1

                    Dim _STEAry() As Integer = _BlockTimeMod(_Scd(_CS))
                    If _STEAry Is Nothing = True Then Continue For
                    _STime = _STEAry(0) : _ETime = _STEAry(1)
                    If _STime > _ETime AndAlso _Scd(_CS)._DtTm1.Date = _Scd(_CS)._DtTm2.Date Then _ETime += 2400 '-- CONVERT X/DAY TO 1DAY

                    If _CurIntTimeS = _ETime Then 'END TIME
                        _ModBlkIdx1 = _CS : _ModBlkSide = 2
                        _VStartDtTm1 = _Scd(_CS)._DtTm1 : _VEndDtTm1 = _Scd(_CS)._DtTm2
                        _PriIdx = _CS
                    ElseIf _CurIntTimeS = _STime Then 'START TIME
                        If _ModBlkIdx1 = -1 Then
                            _ModBlkIdx1 = _CS : _ModBlkSide = 1
                            _VStartDtTm1 = _Scd(_CS)._DtTm1 : _VEndDtTm1 = _Scd(_CS)._DtTm2
                            _VStartDtTm2 = _NullDate : _VEndDtTm2 = _NullDate
                        Else
                            _ModBlkIdx2 = _CS
                            _VStartDtTm2 = _Scd(_CS)._DtTm1 : _VEndDtTm2 = _Scd(_CS)._DtTm2
                        End If
                        Exit For
                    ElseIf _PriIdx <> -1 AndAlso _CS > _PriIdx Then
                        ' Scanning stops once past the block whose end matched.
                        Exit For

                    End If
                Next

            ElseIf _InBlock = True Then
                ' The press only arms a block move here. _BtnMov starts the move once the pointer
                ' has travelled far enough.
                _AlwDrag = True
                _InSelect = True
                _InAddMode = False

                _ModBlkIdx1 = -1
                _ModBlkIdx2 = -1

                _VStartDtTm2 = _NullDate : _VEndDtTm2 = _NullDate

                For _CS As Integer = 0 To _ScdCnt - 1
                    Dim _STEAry() As Integer = _BlockTimeMod(_Scd(_CS))
                    If _STEAry Is Nothing = True Then Continue For
                    _STime = _STEAry(0) : _ETime = _STEAry(1)
                    If _STime > _ETime Then _ETime += 2400
                    If _ChkRange(_STime, _ETime, _CurTime) Then
                        _ModBlkIdx1 = _CS
                        _VStartDtTm1 = _Scd(_CS)._DtTm1 : _VEndDtTm1 = _Scd(_CS)._DtTm2
                        Exit For
                    End If
                Next
                _BGW_Pnt.ReportProgress(1, _WkPnt)

            Else
                ' A press in empty space alternates between picking a start time (first click) and
                ' an end time (second click). _InStartTime records which pick is pending.
                _InAddMode = True
                _DrwBdr = True
                If _InStartTime = True Then
                    _InStartTime = False
                    _VEndDtTm1 = _IntTimeL2Dt(_CurIntTimeS * 100)

                    If _RqChase = True Then
                        ' In chase mode a picked hour below _ChDT1's hour (both mod 12) is pushed
                        ' a day ahead. With _ChDT1 at 20:00, a pick of 03:00 gives 3 < 8, so it
                        ' moves to tomorrow. If _ChDT1 falls before noon, nothing changes.
                        If _ChDT1.Hour < 12 Then
                        ElseIf _VEndDtTm1.Hour Mod 12 < _ChDT1.Hour Mod 12 Then
                            _VEndDtTm1 = _VEndDtTm1.AddHours(24)
                        End If

                    ElseIf _FrcShiftPrv = True OrElse _ShiftedPrv = True Then
                        ' With a previous-day shift, afternoon picks move back one day; with a
                        ' next-day shift, morning picks move forward one day.
                        If _VEndDtTm1.Hour >= 12 Then _VEndDtTm1 = _VEndDtTm1.AddDays(-1)

                    ElseIf _FrcShiftNxt = True OrElse _ShiftedNxt = True Then
                        If _VEndDtTm1.Hour < 12 Then _VEndDtTm1 = _VEndDtTm1.AddDays(1)

                    ElseIf _Ctrl = True Then
                        ' With Ctrl held, the end moves 24 hours to the other side of its current
                        ' relation to the start. If the start is later than the end, the end moves
                        ' a day ahead; otherwise it moves a day back.
                        If _VStartDtTm1 > _VEndDtTm1 Then
                            _VEndDtTm1 = _VEndDtTm1.AddHours(24)
                        Else
                            _VEndDtTm1 = _VEndDtTm1.AddHours(-24)
                        End If
                    End If

                Else
                    _InStartTime = True

                    _VStartDtTm1 = _IntTimeL2Dt(_CurIntTimeS * 100)
                    _VEndDtTm1 = _NullDate

                    If _RqChase = True Then
                        If _ChDT1.Hour < 12 Then
                        ElseIf _VStartDtTm1.Hour Mod 12 < _ChDT1.Hour Mod 12 Then
                            _VStartDtTm1 = _VStartDtTm1.AddHours(24)
                        End If

                    ElseIf _FrcShiftPrv = True OrElse _ShiftedPrv = True Then
                        If _VStartDtTm1.Hour >= 12 Then _VStartDtTm1 = _VStartDtTm1.AddDays(-1)

                    ElseIf _FrcShiftNxt = True OrElse _ShiftedNxt = True Then
                        If _VStartDtTm1.Hour < 12 Then _VStartDtTm1 = _VStartDtTm1.AddDays(1)

                    End If

                End If
            End If
        Catch ex As Exception : _LogOut(ex)
        End Try
    End Sub

    Private Sub _BtnMov(ByVal _WkPnt As Point, ByVal _Ctrl As Boolean)
        Try

            ' During an item drag the passed point is ignored. The item moves by the cursor's
            ' travel since _MouStartPnt, added to _ItemStartPnt, and code 9 redraws it.
            If _ItemDrag = True Then

                _WkPnt = System.Windows.Forms.Cursor.Position

                _ItemLoc.X = _ItemStartPnt.X + _WkPnt.X - _MouStartPnt.X
                _ItemLoc.Y = _ItemStartPnt.Y + _WkPnt.Y - _MouStartPnt.Y
                _BGW_Pnt.ReportProgress(9)

            Else
                If _OnLEdge = True OrElse _OnTEdge = True Then
                    Dim _Top As Boolean

                    ' Both edge flags mean the press hit a shared boundary. Code 3 moves the
                    ' boundary and is sent only without Ctrl; any other edge drag sends code 4.
                    If _OnLEdge = True AndAlso _OnTEdge = True Then
                        _Top = True
                    End If

                    If _Top = True AndAlso _Ctrl = False Then
                        _BGW_Pnt.ReportProgress(3, _WkPnt)
                    Else
                        _BGW_Pnt.ReportProgress(4, _WkPnt)
                    End If
                    _DrwBdr = True

                ElseIf _InBlock = True OrElse _AlwDrag = True OrElse _InTimeMove = True Then 'REDRAW MOVING BLOCK
                    Dim _Dist As Integer
                    If _AlwDrag = True AndAlso _InTimeMove = False Then
                        ' A block move starts only after the pointer leaves a 6-pixel radius
                        ' around _BtnDwnPnt. Moving (4,5) gives CInt(6.4) = 6, which is not over
                        ' 6; moving (7,0) starts it.
                        _Dist = CInt(Math.Sqrt((_WkPnt.X - _BtnDwnPnt.X) ^ 2 + (_WkPnt.Y - _BtnDwnPnt.Y) ^ 2))
                        If _Dist > 6 Then _InTimeMove = True
                    End If

                    If _InTimeMove = True Then
                        _BGW_Pnt.ReportProgress(5, _WkPnt)
                        _DrwBdr = True
                    End If

                ElseIf _InAddMode = True Then
                    _DrwBdr = True
                End If

                ' No hover while an edge or a block is dragged: its tick would end the drag.
                If _InAddMode = False AndAlso _AlwDrag = False AndAlso _OnLEdge = False AndAlso _OnTEdge = False Then _BGW_Pnt.ReportProgress(2, _WkPnt)
                ' Code 8 is reported on every move that is not an item drag.
                _BGW_Pnt.ReportProgress(8)
            End If

        Catch ex As Exception : _LogOut(ex)
        End Try
    End Sub

    Private Sub _BtnUp(ByVal _WkPnt As Point, ByVal _Ctrl As Boolean)
        Try

            ' Border drawing stops on release, except when add mode still awaits an end time while
            ' an edge or move flag is also set and no item is being dragged.
            If Not (_InAddMode = True AndAlso _InStartTime = True AndAlso
            (_OnLEdge = True OrElse _OnTEdge = True OrElse _InTimeMove = True)) OrElse _ItemDrag = True Then

                _DrwBdr = False
            End If

            ' AndAlso binds tighter than OrElse here. Add mode commits only once both clicks are
            ' done (_InStartTime False), while edge drags, block moves and item drags commit on
            ' every release.
            If (_OnLEdge = True OrElse _OnTEdge = True OrElse _InTimeMove = True OrElse _InAddMode = True AndAlso _InStartTime = False) OrElse _ItemDrag = True Then
                _LastOpe = True

                ' The final pointer position is sent with the same code used while moving, so the
                ' committed edge or block matches the last preview.
                If _OnLEdge = True OrElse _OnTEdge = True Then
                    Dim _Top As Boolean

                    If _OnLEdge = True AndAlso _OnTEdge = True Then
                        _Top = True
                    End If

                    If _Top = True AndAlso _Ctrl = False Then
                        _BGW_Pnt.ReportProgress(3, _WkPnt)
                    Else
                        _BGW_Pnt.ReportProgress(4, _WkPnt)
                    End If

                ElseIf _InTimeMove = True Then
                    _BGW_Pnt.ReportProgress(5, _WkPnt)

                ElseIf _InAddMode = True Then
                    If _InStartTime = True Then Exit Sub
                End If

                ' The two picks are swapped when needed so that the start is never later than the
                ' end, whichever was clicked first.
                If _InAddMode = True AndAlso _VStartDtTm1 <> _NullDate AndAlso _VEndDtTm1 <> _NullDate Then
                    If _VStartDtTm1 > _VEndDtTm1 Then
                        Dim _WkDt As Date = _VStartDtTm1
                        _VStartDtTm1 = _VEndDtTm1
                        _VEndDtTm1 = _WkDt
                    End If
                End If

                ' Both block indices are packed into a Point (X = first, Y = second, -1 where
                ' unset). Ctrl sends code 10 instead of 6.
                If _Ctrl = True Then
                    _BGW_Pnt.ReportProgress(10, New Point(_ModBlkIdx1, _ModBlkIdx2))
                Else
                    _BGW_Pnt.ReportProgress(6, New Point(_ModBlkIdx1, _ModBlkIdx2))
                End If
            End If
            ' Every release ends the press, so a later move with no button held cannot start a
            ' block move.
            _AlwDrag = False
        Catch ex As Exception : _LogOut(ex)
        End Try
    End Sub


    Public Sub _PBCurDlg(ByVal _Type As Integer)
        Try
            ' Codes 1–4 pick a cursor. Codes 5 and 6, and any other value, leave the cursor as it
            ' is.
            Select Case _Type
                Case 1 : _PB.Cursor = Cursors.Default
                Case 2 : _PB.Cursor = Cursors.Hand
                Case 3 : _PB.Cursor = Cursors.SizeAll
                Case 4 : _PB.Cursor = Cursors.VSplit
                Case 5
                Case 6

            End Select
        Catch ex As Exception : _LogOut(ex)
        End Try
    End Sub

    Public Sub _PBTTDlg(ByVal _Txt As String)
        Try
            ' The text replaces the picture box's current tooltip.
            _TT_Graf.SetToolTip(_PB, _Txt)
        Catch ex As Exception : _LogOut(ex)
        End Try
    End Sub

End Class
