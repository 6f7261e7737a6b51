' Turns clicks on a circular time chart into block selection or block creation, fills the edit
' panel of _Form_Graf from a chosen block, works out which part of a block falls in the displayed
' window, and turns a pointer position into one shared boundary time for two blocks. _ItemSel(X,
' Y) asks _BlockTimeMod for each block's visible HHmm range, builds a pie from it, hit-tests the
' point, and hands the index it finds to _ItemSel(Index). That overload loads _Scd into the panel
' and selects the matching row in _Form_List. _BlockTimeMod and _TimeMove read the same shared
' state (_SelDt and the shift and chase flags), so both view a block through the same window. Both
' click overloads end with _Graf, so the chart is redrawn whatever the outcome.
Option Strict Off
Option Explicit On
Imports System
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Module Module1

#Region "Sub"

    '_Arg0
    Public Sub _ItemSel(ByVal _X As Integer, ByVal _Y As Integer)
        ' The outer Try/Finally runs _Graf even when an Exit Sub below leaves early, including the
        ' early return for points that miss the ring.
        Try
            Dim _D As Integer
            Dim _RevTime1, _RevTime2, _StartAngle, _EndAngle, _SweepAngle As Integer
            Dim _ItemCtn As Integer
            Dim _BTM() As Integer
            Dim _AddMode As Boolean
            Dim _I1, _I2, _IMin, _IentTime As Integer
            Dim _GP As New Drawing2D.GraphicsPath

            Try
                ' _D is the distance of the click from (_Gx + _R, _GY + _R), rounded to an Integer
                ' on assignment. Only points strictly between 60 and _R from there go on.
                _D = Math.Sqrt((_X - _Gx - _R) ^ 2 + (_GY + _R - _Y) ^ 2)
                If _D >= _R OrElse _D <= 60 Then
                    Exit Sub
                End If

                _ItemCtn = 0

                ' Add mode here means a start time is already set and the end time is awaited.
                ' When _InStartTime is set, or _InAddMode is not, the click takes the plain
                ' selection path further down.
                If _InAddMode AndAlso Not _InStartTime Then
                    _AddMode = True
                Else
                    _AddMode = False
                End If

                If _AddMode Then
                    ' 追加モード時は「終了時間」選択モードになる｡
                    ' 既にどこかの「開始時間」が入力されている状態 
                    If _ScdCnt > 0 Then

                        ' すでに入力済みのブロックを検索する
                        _SelIdx = -1

                        ' The path keeps every pie added in this loop, so the test at index _I1
                        ' covers blocks 0 to _I1. The first index whose test takes in the point is
                        ' the one selected.
                        _GP.StartFigure()
                        For _I1 = 0 To _ScdCnt - 1
                            '不定期時間は無視する
                            _BTM = _BlockTimeMod(_Scd(_I1))
                            ' Nothing from _BlockTimeMod means the block is not shown in the
                            ' current window. Such a block gets no pie and is not counted in
                            ' _ItemCtn, so the status number is its position among shown blocks,
                            ' not its index in _Scd.
                            If Not _BTM Is Nothing Then
                                _ItemCtn = _ItemCtn + 1
                                _RevTime1 = _BTM(0)
                                _RevTime2 = _BTM(1)
                                ' GDI+ angles start at three o'clock and run clockwise; taking 90
                                ' off puts time zero at twelve o'clock.
                                _StartAngle = _Min2Deg(_IntTimeS2Min(_RevTime1)) - 90
                                _EndAngle = _Min2Deg(_IntTimeS2Min(_RevTime2)) - 90
                                _SweepAngle = _EndAngle - _StartAngle
                                ' A block crossing the top of the dial gives a negative sweep:
                                ' start 300° and end 30° give -270, which becomes 90 after adding
                                ' 360. This also covers a block clipped to end at 00:00, whose end
                                ' value is 0.
                                If _SweepAngle < 0 Then _SweepAngle = _SweepAngle + 360
                                _GP.AddPie(_Gx, _GY, _R * 2, _R * 2, _StartAngle, _SweepAngle)

                                If _GP.IsVisible(New Point(_X, _Y)) Then
                                    _SelIdx = _I1
                                    _ItemSel(_SelIdx)
                                    _Form_Base._Sts.Text = _ItemCtn.ToString & "番目のデータを選択しました"
                                    ' ※_Clear()後など
                                    _ResetMode()
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If

                    '       ここに来るときはすでにどことも合わない

                    '★追加モードの時｡でも新しい「開始時間」

                    _IentTime = _Pnt2IntTimeS(_X, _Y)
                    ' _Pnt2IntTimeS gives HHmm while the time boxes hold HHmmss, hence the \ 100
                    ' and * 100: a click at 14:30 is 1430 and is stored as 143000. A click that is
                    ' not later than the start becomes the new start and the old start moves to
                    ' the end, so the start never follows the end.
                    If _IentTime > _Form_Graf._UD_StartTime.IntTime \ 100 Then
                        _Form_Graf._UD_EndTime.IntTime = _IentTime * 100
                    Else
                        _Form_Graf._UD_EndTime.IntTime = _Form_Graf._UD_StartTime.IntTime
                        _Form_Graf._UD_StartTime.IntTime = _IentTime * 100
                    End If

                    _Form_Graf._UD_EndTime.BackColor = Color.White

                    ' With no item chosen, item code 1 is used for the new block.
                    If _SelItemCd < 1 Then
                        _SelItemCd = 1
                    End If
                    ' Both times are placed on _SelDt. The action codes, action file tags, comment
                    ' and preset come straight from the panel.
                    _AdScd(_IntTimeL2Dt(_SelDt, _Form_Graf._UD_StartTime.IntTime),
                           _IntTimeL2Dt(_SelDt, _Form_Graf._UD_EndTime.IntTime),
                           _SelItemCd,
                           CInt(_Form_Graf._CbBx_Act_Start.SelectedValue),
                           CInt(_Form_Graf._CbBx_Act_End.SelectedValue),
                           _Form_Graf._B_ActFile_Start.Tag,
                           _Form_Graf._B_ActFile_End.Tag,
                           _Form_Graf._TB_Comment.Text,
                           Convert.ToInt32(_Form_Graf._UD_Preset.Value),
                           "")

                    ' ※_Clear()後など
                    _ResetMode()

                    ' After the add, the block whose HHmm range holds the clicked time (both ends
                    ' included) is selected; the loop stops at the first match.
                    For _I1 = 0 To _ScdCnt - 1
                        '不定期時間は無視する
                        _BTM = _BlockTimeMod(_Scd(_I1))
                        If Not _BTM Is Nothing Then
                            _RevTime1 = _BTM(0)
                            _RevTime2 = _BTM(1)
                            If _RevTime1 > _IentTime OrElse _RevTime2 < _IentTime Then
                            Else
                                _SelIdx = _I1
                                _ItemSel(_SelIdx)
                                Exit Sub
                            End If
                        End If
                    Next

                Else
                    ' This is the same hit test as in add mode, but a hit here does not call
                    ' _ResetMode.
                    If _ScdCnt > 0 Then
                        ' すでに入力済みのブロックを検索する
                        _SelIdx = -1

                        _GP.StartFigure()
                        For _I1 = 0 To _ScdCnt - 1
                            '不定期時間は無視する
                            _BTM = _BlockTimeMod(_Scd(_I1))
                            If Not _BTM Is Nothing Then
                                _ItemCtn = _ItemCtn + 1
                                _RevTime1 = _BTM(0)
                                _RevTime2 = _BTM(1)
                                _StartAngle = _Min2Deg(_IntTimeS2Min(_RevTime1)) - 90
                                _EndAngle = _Min2Deg(_IntTimeS2Min(_RevTime2)) - 90
                                _SweepAngle = _EndAngle - _StartAngle
                                If _SweepAngle < 0 Then _SweepAngle = _SweepAngle + 360
                                _GP.AddPie(_Gx, _GY, _R * 2, _R * 2, _StartAngle, _SweepAngle)

                                If _GP.IsVisible(New Point(_X, _Y)) Then
                                    _SelIdx = _I1
                                    _ItemSel(_SelIdx)
                                    _Form_Base._Sts.Text = _ItemCtn.ToString & "番目のデータを選択しました"
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If

                    ' No block was hit, so add mode starts. The panel is cleared, and both time
                    ' tags get the same 1900/01/01 value that the empty panel in _ItemSel(Index)
                    ' uses.
                    _Form_Base._Sts.Text = "追加モードです｡終了時間を入力/クリックして下さい"
                    _ResetMode()
                    _Form_Graf._B_Add.Enabled = True
                    _Form_Graf._B_Upd.Enabled = False
                    _Form_Graf._B_Del.Enabled = False
                    _Form_Graf._CbBx_Act_Start.SelectedIndex = 0
                    _Form_Graf._CbBx_Act_End.SelectedIndex = 0
                    _Form_Graf._CbBx_Act_Start.Tag = ""
                    _Form_Graf._CbBx_Act_End.Tag = ""
                    _Form_Graf._UD_StartTime.IntTime = 0
                    _Form_Graf._UD_StartTime.Tag = "1900/01/01 00:00:00"
                    _Form_Graf._UD_EndTime.IntTime = 0
                    _Form_Graf._UD_EndTime.Tag = "1900/01/01 00:00:00"
                    _Form_Graf._TB_Comment.Text = ""
                    _Form_Graf._UD_Preset.Value = 0
                    _Form_Graf._B_ActFile_Start.Tag = ""
                    _Form_Graf._B_ActFile_End.Tag = ""
                    _Form_Graf._TT_Graf.SetToolTip(_Form_Graf._B_ActFile_Start, "")
                    _Form_Graf._TT_Graf.SetToolTip(_Form_Graf._B_ActFile_End, "")
                    ' The click becomes the start time. The yellow end box marks the value still
                    ' awaited, and the next add-mode click turns it white.
                    _IentTime = _Pnt2IntTimeS(_X, _Y)
                    _Form_Graf._UD_StartTime.IntTime = _IentTime * 100
                    _Form_Graf._UD_EndTime.BackColor = Color.LightYellow
                End If

            Catch ex As Exception
                ' Errors are logged, not rethrown; the inner Finally disposes the path on every
                ' exit.
                _LogOut(ex)
            Finally
                _GP.Dispose()
            End Try
        Finally
            _Graf()
        End Try

    End Sub

    '_Arg1
    Public Sub _ItemSel(ByVal _DtTm As Date)
        ' Only acts in add mode. It selects the first block whose start equals the given moment
        ' exactly; the status then shows that block's zero-based index in _Scd, unlike the count
        ' shown by the point overload.
        Try
            If _InAddMode AndAlso _ScdCnt > 0 Then

                Dim _I1 As Integer

                For _I1 = 0 To _ScdCnt - 1

                    If _DtTm = _Scd(_I1)._DtTm1 Then
                        _SelIdx = _I1
                        _ItemSel(_SelIdx)
                        _Form_Base._Sts.Text = _I1.ToString & "番目のデータを選択しました"
                        Exit Sub
                    End If
                Next
            End If

        Catch ex As Exception
            _LogOut(ex)
        Finally
            _Graf()
        End Try

    End Sub

    '_Arg2
    Public Sub _ItemSel(ByVal _Idx As Integer)

        Dim _I1 As Integer
        Dim _CtrlA As String

        Try
            With _Form_Graf

                ' An empty schedule or a negative index resets the panel for a new entry. The Exit
                ' Sub here skips the list sync below and leaves _InSelect untouched.
                If _ScdCnt = 0 OrElse _Idx < 0 Then
                    ._B_Add.Enabled = True
                    ._B_Upd.Enabled = False
                    ._B_Del.Enabled = False
                    ._CbBx_Act_Start.SelectedIndex = 0
                    ._CbBx_Act_End.SelectedIndex = 0
                    ._CbBx_Act_Start.Tag = ""
                    ._CbBx_Act_End.Tag = ""
                    ' 00:00 of the selected day: the panel's date is the day a block added from it goes to.
                    ._UD_StartTime.Value = CInt(_SelDt.ToString("yyyyMMdd"))
                    ._UD_StartTime.Tag = "1900/01/01 00:00:00"
                    ._UD_EndTime.Value = CInt(_SelDt.ToString("yyyyMMdd"))
                    ._UD_EndTime.Tag = "1900/01/01 00:00:00"
                    ._TB_Comment.Text = ""
                    ._UD_Preset.Value = 0
                    ._UD_Preset.Enabled = False
                    ._UD_Resume.IntTime = 0
                    ._UD_Resume.Enabled = False
                    ._B_ActFile_Start.Enabled = False
                    ._B_ActFile_End.Enabled = False

                    ._B_ActFile_Start.Tag = ""
                    ._B_ActFile_End.Tag = ""
                    ._TT_Graf.SetToolTip(._B_ActFile_Start, "")
                    ._TT_Graf.SetToolTip(._B_ActFile_End, "")
                    ' Clears all twenty item buttons, so no item stays marked for the empty panel.
                    ._TglB_01.Checked = False
                    ._TglB_02.Checked = False
                    ._TglB_03.Checked = False
                    ._TglB_04.Checked = False
                    ._TglB_05.Checked = False
                    ._TglB_06.Checked = False
                    ._TglB_07.Checked = False
                    ._TglB_08.Checked = False
                    ._TglB_09.Checked = False
                    ._TglB_10.Checked = False
                    ._TglB_11.Checked = False
                    ._TglB_12.Checked = False
                    ._TglB_13.Checked = False
                    ._TglB_14.Checked = False
                    ._TglB_15.Checked = False
                    ._TglB_16.Checked = False
                    ._TglB_17.Checked = False
                    ._TglB_18.Checked = False
                    ._TglB_19.Checked = False
                    ._TglB_20.Checked = False
                    Exit Sub
                Else
                    ' This guard checks _Scd.Count, not _ScdCnt. An index past the end skips the
                    ' fill but still switches the buttons to update/delete further down.
                    If Not _Scd Is Nothing AndAlso _Idx > -1 AndAlso _Idx < _Scd.Count Then
                        ' IntDate and IntTime take yyyyMMdd and HHmmss strings, while Tag keeps
                        ' the full timestamp; the label tooltips show the MM/dd of each end.
                        ._UD_StartTime.IntDate = _Scd(_Idx)._DtTm1.ToString("yyyyMMdd")
                        ._UD_StartTime.IntTime = _Scd(_Idx)._DtTm1.ToString("HHmmss")
                        ._UD_StartTime.Tag = _Scd(_Idx)._DtTm1.ToString("yyyy/MM/dd HH:mm:ss")
                        ._TT_Graf.SetToolTip(._L_01, _Scd(_Idx)._DtTm1.ToString("MM/dd"))
                        ._UD_EndTime.IntDate = _Scd(_Idx)._DtTm2.ToString("yyyyMMdd")
                        ._UD_EndTime.IntTime = _Scd(_Idx)._DtTm2.ToString("HHmmss")
                        ._UD_EndTime.Tag = _Scd(_Idx)._DtTm2.ToString("yyyy/MM/dd HH:mm:ss")
                        ._TT_Graf.SetToolTip(._L_02, _Scd(_Idx)._DtTm2.ToString("MM/dd"))
                        ._TB_Comment.Text = _Scd(_Idx)._Comment

                        ' Every action input is first disabled and zeroed, so only the branch
                        ' below decides what can be edited.
                        ._B_ActFile_Start.Enabled = False
                        ._B_ActFile_End.Enabled = False

                        ._UD_Preset.Enabled = False
                        ._UD_Resume.Enabled = False
                        ._UD_Preset.Value = 0
                        ._UD_Resume.IntTime = 0

                        ' In this ElseIf chain only the first matching code takes effect. For
                        ' example, start code 2 with end code 8 enables the start file button but
                        ' not the resume box.
                        If _Scd(_Idx)._BgnScd = 2 Then
                            ._B_ActFile_Start.Enabled = True
                        ElseIf _Scd(_Idx)._EndScd = 2 Then
                            ._B_ActFile_End.Enabled = True

                            ' 起動コメント(6)と再開コメント(8)は
                            ' プリセット時間と再開 時刻の入力を許可
                        ElseIf _Scd(_Idx)._BgnScd = 6 Then
                            ._UD_Preset.Enabled = True

                            ' The preset comes from _NoticeTime when that is positive, otherwise
                            ' from _ActData1 when it converts to non-zero; otherwise it stays 0.
                            If _Scd(_Idx)._NoticeTime > 0 Then
                                ._UD_Preset.Value = _ChgInt(_Scd(_Idx)._NoticeTime)
                            Else
                                If _ChgInt(_Scd(_Idx)._ActData1) <> 0 Then
                                    ._UD_Preset.Value = _ChgInt(_Scd(_Idx)._ActData1)
                                End If
                            End If

                        ElseIf _Scd(_Idx)._BgnScd = 8 Then
                            ._UD_Resume.Enabled = True
                            ' _ActData holds a time with colons: "07:30" becomes 730, and times
                            ' 100 gives 73000 in HHmmss. A value that does not convert throws, and
                            ' the Catch logs it, leaving the rest of the panel unfilled.
                            ._UD_Resume.IntTime = CInt(_ChgStr(_Scd(_Idx)._ActData1).Replace(":", "")) * 100

                        ElseIf _Scd(_Idx)._EndScd = 8 Then
                            ._UD_Resume.Enabled = True
                            ._UD_Resume.IntTime = CInt(_ChgStr(_Scd(_Idx)._ActData2).Replace(":", "")) * 100

                        End If

                        ._B_ActFile_Start.Tag = _Scd(_Idx)._ActData1
                        ._B_ActFile_End.Tag = _Scd(_Idx)._ActData2
                        ._TT_Graf.SetToolTip(._B_ActFile_Start, _Scd(_Idx)._ActData1)
                        ._TT_Graf.SetToolTip(._B_ActFile_End, _Scd(_Idx)._ActData2)
                        ._CbBx_Act_Start.SelectedValue = _Scd(_Idx)._BgnScd
                        ._CbBx_Act_End.SelectedValue = _Scd(_Idx)._EndScd
                        ._CbBx_Act_Start.Tag = _Scd(_Idx)._BgnScd
                        ._CbBx_Act_End.Tag = _Scd(_Idx)._EndScd

                        ' Only one item button is checked at a time; _PrvSelBtn remembers the last
                        ' one so it can be cleared.
                        If Not _PrvSelBtn Is Nothing Then
                            _PrvSelBtn.Checked = False
                        End If
                        If _Scd(_Idx)._Item > 0 AndAlso _Scd(_Idx)._Item <= _VldItemCnt Then
                            _SelItemCd = _Scd(_Idx)._Item
                            ' The control name comes from the item's button number, so _ItemBtn 7
                            ' gives "_TglB_07". Item codes outside 1 to _VldItemCnt leave no
                            ' button checked and _SelItemCd unchanged.
                            _CtrlA = "_TglB_" & _Item(_SelItemCd - 1)._ItemBtn.ToString("00")
                            _PrvSelBtn = CType(_GetCtrlA(_CtrlA), RadioButton)
                            _PrvSelBtn.Checked = True
                        End If

                        ' This has its own bound against _Item.Count, separate from the
                        ' _VldItemCnt check above.
                        If _Scd(_Idx)._Item > 0 AndAlso _Scd(_Idx)._Item <= _Item.Count AndAlso _Item(_Scd(_Idx)._Item - 1)._ItemSub > 0 Then
                            ._B_SubData.Visible = True
                        Else
                            ._B_SubData.Visible = False
                        End If
                    End If

                    ._B_Add.Enabled = False
                    ._B_Upd.Enabled = True
                    ._B_Del.Enabled = True
                End If
            End With

            ' _LVNop is True only while the rows are changed. Every row is cleared first, so
            ' exactly one row ends up selected.
            If _Form_List._LV_Scd.Items.Count > 0 AndAlso _Idx < _Form_List._LV_Scd.Items.Count Then
                _LVNop = True
                ' The other rows are cleared first: until the list has been shown, Mono keeps each
                ' row selected from code, and the list then opens on the first of them.
                For Each _Row As ListViewItem In _Form_List._LV_Scd.Items
                    _Row.Selected = False
                Next
                _Form_List._LV_Scd.Items(_Idx).Selected = True
                _LVNop = False
            End If

            ' Set only after a successful fill; the reset path above exits before this line.
            _InSelect = True
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the visible start and end of a block as HHmm integers, or Nothing when no part of it
    ''' shows. Each Exit Function leaves the result as Nothing, because it is only assigned at the
    ''' end. In plain view the window is _SelDt 00:00 to next-day 00:00. Previous shift shows
    ''' previous-day 12:00 to _SelDt 12:00, next shift shows _SelDt 12:00 to next-day 12:00, and
    ''' chase follows the current time.
    ''' </summary>
    Public Function _BlockTimeMod(ByVal _WkScd As _ScdStrct) As Integer()

        Dim _SelBgnDt, _SelEndDt, _SelBgnDt12, _SelEndDt12, _SelDt12, _WkBgnDt, _WkEndDt, _WkBgnDtTm, _WkEndDtTm As Date
        Dim _BgnBgnDtTm, _EndEndDtTm As Date
        Dim _NowTime As Integer
        Dim _ModeOn, _ModeOff As Boolean

        Try
            Dim _Rtn(1) As Integer

            _NowTime = Now.Hour * 100 + Now.Minute

            Dim _SelItem = _NullDate
            If _SelIdx >= 0 AndAlso _SelIdx < _Scd.Count Then
                _SelItem = _Scd(_SelIdx)._DtTm1
            End If

            _SelBgnDt = _SelDt.AddDays(-1)
            _SelEndDt = _SelDt.AddDays(1)
            ' The chase window runs from _ChaseSplit hours before now to 12 - _ChaseSplit hours
            ' after, always 12 hours long; with _ChaseSplit 3 at 10:00 it is 07:00 to 19:00.
            If _RqChase Then
                _EndEndDtTm = Now.AddHours(_ChaseSplit * -1)
                _BgnBgnDtTm = Now.AddHours(12 - _ChaseSplit)
            End If

            _SelBgnDt12 = _SelBgnDt.AddHours(12)
            _SelDt12 = _SelDt.AddHours(12)
            _SelEndDt12 = _SelEndDt.AddHours(12)

            ' _ModeOff means plain day view, with no shift or chase flag set.
            If _FrcShiftPrv OrElse
               _FrcShiftNxt OrElse
                _RqChase OrElse
                _ShiftedPrv OrElse
                _ShiftedNxt Then

                _ModeOn = True
                _ModeOff = False
            Else
                _ModeOn = False
                _ModeOff = True
            End If

            _WkBgnDt = _WkScd._DtTm1
            _WkEndDt = _WkScd._DtTm2
            _WkBgnDtTm = _WkBgnDt
            _WkEndDtTm = _WkEndDt

            ' This branch handles blocks that start on the previous day.
            If _WkBgnDt.Date = _SelBgnDt Then

                ' 今(_Wk...)の DtTm1 が
                If _ModeOff AndAlso _WkEndDt.Date = _SelDt Then
                    GoTo BlockAdj
                End If

                ' 昨日のデータ
                If _FrcShiftPrv OrElse _ShiftedPrv OrElse _RqChase Then
                Else
                    Exit Function
                End If

                ' やっているのは「前シフト」だけだから
                ' 今(_Wk...)の DtTm2 は
                If _WkEndDt <= _SelBgnDt12 Then
                    Exit Function
                End If

BlockAdj:
                ' In chase, blocks wholly outside the window are dropped, and the rest are clipped
                ' to its two edges.
                If _RqChase Then
                    If _WkBgnDt > _BgnBgnDtTm OrElse _WkEndDt <= _EndEndDtTm Then
                        Exit Function
                    End If

                    If _WkBgnDt < _EndEndDtTm Then
                        _WkBgnDtTm = _EndEndDtTm
                    End If
                    If _WkEndDt > _BgnBgnDtTm Then
                        _WkEndDtTm = _BgnBgnDtTm
                    End If
                Else
                    If _ModeOff Then
                        _WkBgnDtTm = _SelDt
                    ElseIf _FrcShiftPrv OrElse _ShiftedPrv Then
                        ' In previous shift, a start before previous-day 12:00 is moved up to that
                        ' time.
                        If _WkBgnDt <= _SelBgnDt12 Then
                            _WkBgnDtTm = _SelBgnDt12
                        End If
                    Else
                        Exit Function
                    End If
                End If

            ElseIf _WkBgnDt.Date = _SelEndDt Then       ' 今(_Wk...)の DtTm1 が

                ' 明日のデータ
                If _FrcShiftNxt OrElse _ShiftedNxt OrElse _RqChase Then
                Else
                    Exit Function
                End If

                ' やっているのは「後シフト」だけだから
                ' 今のデータの_DtTm1 は
                If _WkBgnDt >= _SelEndDt12 Then
                    Exit Function
                End If

                If _RqChase Then
                    If _WkBgnDt > _BgnBgnDtTm OrElse _WkEndDt <= _EndEndDtTm Then
                        Exit Function
                    End If

                    If _WkBgnDt < _EndEndDtTm Then
                        _WkBgnDtTm = _EndEndDtTm
                    End If
                    If _WkEndDt > _BgnBgnDtTm Then
                        _WkEndDtTm = _BgnBgnDtTm
                    End If
                Else
                    ' In next shift, the end is cut at next-day 12:00.
                    If _WkEndDt > _SelEndDt12 Then
                        _WkEndDtTm = _SelEndDt12
                    End If
                End If

            Else
                ' _WkBgnDtTm が
                If (_WkBgnDt >= _SelEndDt12) OrElse (_WkEndDt <= _SelBgnDt12) Then
                Else
                    ' The block overlaps the band from previous-day 12:00 to next-day 12:00. Each
                    ' mode drops it or clips it to that mode's own window.
                    If _RqChase Then
                        If _WkBgnDt > _BgnBgnDtTm OrElse _WkEndDt <= _EndEndDtTm Then
                            Exit Function
                        End If

                        If _WkBgnDt < _EndEndDtTm Then
                            _WkBgnDtTm = _EndEndDtTm
                        End If
                        If _WkEndDt > _BgnBgnDtTm Then
                            _WkEndDtTm = _BgnBgnDtTm
                        End If
                    ElseIf _ShiftedPrv OrElse _FrcShiftPrv Then
                        ' やっているのは「前シフト」
                        If _WkBgnDt >= _SelDt12 Then
                            ' In previous shift, a block starting at or after _SelDt 12:00 is past
                            ' the window.
                            Exit Function
                        End If

                        If _WkBgnDt < _SelBgnDt12 Then
                            _WkBgnDtTm = _SelBgnDt12
                        End If

                        If _WkEndDt > _SelDt12 Then
                            _WkEndDtTm = _SelDt12
                        End If
                    ElseIf _ShiftedNxt OrElse _FrcShiftNxt Then
                        ' やっているのは「後シフト」
                        If _WkEndDt <= _SelDt12 Then
                            ' In next shift, a block ending by _SelDt 12:00 is before the window.
                            Exit Function
                        End If

                        If _WkBgnDt < _SelDt12 Then
                            _WkBgnDtTm = _SelDt12
                        End If

                        If _WkEndDt > _SelEndDt12 Then
                            _WkEndDtTm = _SelEndDt12
                        End If
                    Else
                        ' In plain view, the end is cut at next-day 00:00, which formats as 0.
                        If _WkEndDt > _SelEndDt Then
                            _WkEndDtTm = _SelEndDt
                        End If
                    End If
                End If
            End If

            ' Only hours and minutes are kept, so 13:05 gives 1305. Because the date is dropped,
            ' callers correct negative sweeps.
            _Rtn(0) = CInt(_WkBgnDtTm.ToString("HHmm"))
            _Rtn(1) = CInt(_WkEndDtTm.ToString("HHmm"))
            _BlockTimeMod = _Rtn
        Catch ex As Exception
            _LogOut(ex)
            ' On error the block is reported as not shown, so callers skip it like any hidden
            ' block.
            _BlockTimeMod = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Turns the pointer into one moment and stores it as both _VEndDtTm1 and _VStartDtTm2. This is
    ''' the shared boundary between block _ModBlkIdx1 and block _ModBlkIdx2, kept between the first
    ''' block's start and the second block's end.
    ''' </summary>
    Public Sub _TimeMove(ByVal _X As Integer, ByVal _Y As Integer)

        Dim _ChkDt, _EndEndDtTm, _BgnBgnDtTm As Date
        Dim _Ctrl As Boolean

        Try
            ' Holding Ctrl moves the time by a day; when _DBVer is below 6 it has no effect.
            _Ctrl = My.Computer.Keyboard.CtrlKeyDown

            If _DBVer < 6 Then
                ' Ctrlは使えない
                _Ctrl = False
            End If


            ' Both indices must point into _Scd before any time is worked out.
            If _ModBlkIdx1 < 0 OrElse _ModBlkIdx2 < 0 Then
                Exit Sub
            End If

            If _ModBlkIdx1 > _Scd.Count - 1 OrElse _ModBlkIdx2 > _Scd.Count - 1 Then
                Exit Sub
            End If

            If _RqChase Then
                _EndEndDtTm = Now.AddHours(_ChaseSplit * -1)
                _BgnBgnDtTm = Now.AddHours(12 - _ChaseSplit)
            End If

            ' The HHmm from the point becomes HHmmss and then a Date.
            _ChkDt = _IntTimeL2Dt(_Pnt2IntTimeS(_X, _Y) * 100)

            ' With Ctrl, a time before noon goes a day forward and a time from noon goes a day
            ' back; 09:00 becomes 09:00 on the next day.
            If _Ctrl Then
                If _ChkDt.Hour < 12 Then
                    _ChkDt = _ChkDt.AddHours(24)
                Else
                    _ChkDt = _ChkDt.AddHours(-24)
                End If
            End If

            If _RqChase Then
                ' In chase, an hour earlier than the window's start hour is moved 12 hours later.
                ' With a window from 07:00, 05:00 becomes 17:00.
                If _ChkDt.Hour < _EndEndDtTm.Hour Then
                    _ChkDt = _ChkDt.AddHours(12)
                End If
            ElseIf _FrcShiftPrv OrElse _ShiftedPrv Then
                ' やっているのは「前シフト」
                If _ChkDt.Hour >= 12 Then
                    ' In previous shift, afternoon hours belong to the previous day.
                    _ChkDt = _ChkDt.AddDays(-1)
                End If
            ElseIf _FrcShiftNxt OrElse _ShiftedNxt Then
                ' やっているのは「後シフト」
                If _ChkDt.Hour < 12 Then
                    ' In next shift, morning hours belong to the next day.
                    _ChkDt = _ChkDt.AddDays(1)
                End If
            Else
            End If

            ' 配列の値域を超えている場合の小手先対応
            If _ChkDt < _Scd(_ModBlkIdx1)._DtTm1 Then
                ' The time is clamped so it never comes before the first block's start or after
                ' the second block's end.
                _ChkDt = _Scd(_ModBlkIdx1)._DtTm1
            End If

            If _ChkDt > _Scd(_ModBlkIdx2)._DtTm2 Then
                _ChkDt = _Scd(_ModBlkIdx2)._DtTm2
            End If

            ' Giving the same moment to both values keeps the two blocks adjacent, with no gap or
            ' overlap.
            _VEndDtTm1 = _ChkDt
            _VStartDtTm2 = _ChkDt

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

#End Region

End Module
