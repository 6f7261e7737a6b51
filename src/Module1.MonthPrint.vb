' Prints a two-page monthly report from the SQLite schedule database through a PrintPage handler.
' On the first call it draws a 37-cell calendar for the month containing _SelDt. It fills each
' cell with schedule comments in square brackets and memo text in angle brackets, and adds
' per-item counts and durations to module-level arrays. On the second call it reads those same
' arrays to print per-item and grand totals, then ends the job. The page drawn depends on _CurPag,
' which this method increments, so _CurPag must be zero before each print job. Page two relies on
' the totals page one left behind.
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.Reflection
Imports Microsoft.VisualBasic.FileIO
Imports OzUD
Imports OzPB
Imports OzTNLV
Imports OzCalendar
Imports OzDGV
Imports OzDirTV
Imports OzSPI
Imports System.Data.SQLite
Partial Module Module1

    ''' <summary>
    ''' Draws one page per call; the module-level counters and _CurPag carry state from the first
    ''' call to the second.
    ''' </summary>
    Public Sub _WkPrtMonth(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim _rng1, _rng2, _stm As Date
            Dim _rslt As Integer
            ' Holds the text gathered for calendar cells 1 to 37 at indexes 0 to 36, so the upper
            ' bound 36 matches the 37-cell grid.
            Dim _Ht(36) As String
            ' Number of grid rows the printable height is split into; the sixth row holds only
            ' cells 36 and 37.
            Const _Vline = 6
            Dim _LIBNM As String
            Dim _tr As Date
            Dim _wdw As Integer
            Dim _Iniy As Integer

            Dim _Gr As Graphics

            _Gr = e.Graphics

            Dim NewPen As New Pen(Color.Black, 1)
            Dim _rct As Rectangle
            Dim _rctf As RectangleF
            Dim _int As Integer

            Dim _i As Integer
            Dim _j As Integer
            Dim _k As Integer
            Dim _Kpos As Integer
            Dim _dW, _dH As Integer
            Dim mySQLiteCmd As SQLite.SQLiteCommand
            Dim sqlcn As SQLiteConnection
            Dim mySQLiteReader As SQLite.SQLiteDataReader

            Dim mySQLiteCmd2 As SQLite.SQLiteCommand
            Dim sqlcn2 As SQLiteConnection
            Dim mySQLiteReader2 As SQLite.SQLiteDataReader

            Dim _dr As Date
            Dim StrFmt As StringFormat
            Dim _frt As Date

            'Print month

            _SetPrtMgn(e)

            ' _CurPag decides the page: 1 draws the calendar, and any other value draws the
            ' summary.
            _CurPag += 1
            ' The title shows the print range with the year only on the start date, and a
            ' timestamp near the right edge.
            _Gr.DrawString(_PrtTtlDt1.ToString("yyyy/MM/dd") & "～" & _PrtTtlDt2.ToString("MM/dd"), New Font("MS UI Gothic", 18), _Brsh, 10, _MgnT + 2)
            _Gr.DrawString(Now.ToString("yy/MM/dd HH:mm:ss"), New Font("MS UI Gothic", 12), _Brsh, _PASz.Width - 40, _MgnT + 5)

            ' Setting HasMorePages on page one makes the print system call back for the summary
            ' page.
            If _CurPag = 1 Then
                e.HasMorePages = True
                ' The 20 item slots are cleared here, not on page two, because the calendar pass
                ' below fills them and the summary page only reads them.
                For _i = 0 To 19
                    _CaseCnt(_i) = 0
                    _CaseTime(_i) = 0
                    _YesCnt(_i) = 0
                    _NoCnt(_i) = 0
                    _IntCaseCnt(_i) = 0
                    _IntValCnt(_i) = 0
                Next
                _TtlCnt = 0
                _TtlTime = 0
                ' Cell width is the printable width less the 10 unit left offset, split into 7
                ' columns; height is what remains below the 30 unit header, split into _Vline
                ' rows. Example: _WidMM 200 gives Int(190 / 7) = 27.
                _dW = Int((_WidMM - 10) / 7)
                _dH = Int((_HeiMM - 30) / _Vline)

                ' Shades the weekday header band that spans all seven columns above the grid.
                _Gr.FillRectangle(Brushes.LightYellow, New Rectangle(10, 20, _dW * 7, 10))

                _WkStr = ""
                StrFmt = New StringFormat()

                Try
                    StrFmt.Alignment = StringAlignment.Center
                    StrFmt.LineAlignment = StringAlignment.Center

                    ' Column 0 is Sunday, which matches the DayOfWeek numbering used for _rslt
                    ' below.
                    For _j = 0 To 6
                        _rctf = New RectangleF(10 + _j * _dW, 20, _dW, 10)
                        Select Case _j
                            Case 0
                                _WkStr = "日"
                            Case 1
                                _WkStr = "月"
                            Case 2
                                _WkStr = "火"
                            Case 3
                                _WkStr = "水"
                            Case 4
                                _WkStr = "木"
                            Case 5
                                _WkStr = "金"
                            Case Else
                                _WkStr = "土"
                        End Select

                        _Gr.DrawString(_WkStr, New Font("MS UI Gothic", 13), _Brsh, _rctf, StrFmt)
                    Next _j

                    ' Steps back to the first of the selected month: for the 17th, 16 days are
                    ' subtracted.
                    _rng1 = _SelDt
                    _rng1 = DateAdd(DateInterval.Day, (_rng1.Day - 1) * -1, _rng1)

                    ' Weekday of the first, 0 for Sunday to 6 for Saturday, which is also the
                    ' number of leading cells taken by the previous month.
                    _rslt = _rng1.DayOfWeek
                    _stm = _rng1
                    ' Last day of the month, found as one month later minus one day.
                    _frt = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, _rng1))

                    ' _rng1 moves back to the Sunday that opens the grid, and _rng2 to the date in
                    ' cell 37. Example: a 31-day month starting on Wednesday has _rslt 3. Cells 1
                    ' to 3 show the previous month, 4 to 34 show days 1 to 31, and _rng2 is _frt
                    ' plus 37 - 31 - 3 = 3 days, the 3rd of the next month.
                    _rng1 = DateAdd(DateInterval.Day, _rslt * -1, _stm)
                    _rng2 = DateAdd(DateInterval.Day, 37 - _frt.Day - _rslt, _frt)

                    StrFmt.Alignment = StringAlignment.Center
                    StrFmt.LineAlignment = StringAlignment.Center
                    For _i = 1 To 37
                        ' Maps a cell index to a column. i Mod 7 is 1 to 6 for Sunday to Friday
                        ' and 0 for Saturday, so -1 wraps to column 6. The row is Int((i - 1) /
                        ' 7), so cells 1 to 7 fall in row 0.
                        _j = _i Mod 7 - 1
                        If _j < 0 Then
                            _j = 6
                        End If
                        _k = Int((_i - 1) / 7)
                        _rct = New Rectangle(10 + _j * _dW, 30 + _k * _dH, _dW, _dH)
                        ' Leading cells show previous-month days counted back from the first; for
                        ' example, _rslt 3 and i 1 gives _stm minus 3 days. Cells outside the
                        ' month are shaded gray.
                        If _i <= _rslt Then
                            _tr = DateAdd(DateInterval.Day, (_rslt - _i + 1) * -1, _stm)
                            _int = _tr.Day
                            _Gr.FillRectangle(Brushes.LightGray, _rct)
                        Else
                            ' Trailing cells past the last day show next-month days counted
                            ' forward from _frt.
                            If _i > _frt.Day + _rslt Then
                                _tr = DateAdd(DateInterval.Day, _i - _frt.Day - _rslt, _frt)
                                _int = _tr.Day
                                _Gr.FillRectangle(Brushes.LightGray, _rct)
                            Else
                                ' In-month cells show day number i - _rslt; with _rslt 3, cell 4
                                ' shows 1.
                                _int = _i - _rslt
                                _tr = DateAdd(DateInterval.Day, _int - 1, _stm)
                            End If
                        End If

                        ' Column and row are computed again for the day-number strip, 7 units
                        ' tall, across the top of the cell.
                        _j = _i Mod 7 - 1
                        If _j < 0 Then
                            _j = 6
                        End If
                        _k = Int((_i - 1) / 7)
                        _rctf = New RectangleF(10 + _j * _dW, 30 + _k * _dH, _dW, 7)
                        _WkStr = _int.ToString
                        Using _DayFnt As New Font("MS UI Gothic", 14, FontStyle.Bold)
                            _Gr.DrawString(_WkStr, _DayFnt, _Brsh, _rctf, StrFmt)
                        End Using
                    Next _i

                    ' Top edge of the weekday header band.
                    _Gr.DrawLine(NewPen, 10, 20, 10 + (_dW * 7), 20)
                    For _i = 0 To 5
                        ' Draws the top edge of each of the six rows, and so the bottom edge of
                        ' rows one to five.
                        _Gr.DrawLine(NewPen, 10, 30 + _i * _dH, 10 + (_dW * 7), 30 + _i * _dH)
                    Next _i
                    ' Bottom edge only under the first two columns, because the sixth row has only
                    ' cells 36 and 37.
                    _Gr.DrawLine(NewPen, 10, 30 + _dH * _Vline, 10 + (_dW * 2), 30 + _dH * _Vline)
                    ' The verticals at columns 0 to 2 run down through the sixth row to enclose
                    ' cells 36 and 37; the remaining verticals stop at the bottom of row five.
                    For _i = 0 To 2
                        _Gr.DrawLine(NewPen, 10 + _i * _dW, 20, 10 + _i * _dW, 30 + _dH * _Vline)
                    Next _i
                    For _i = 0 To 4
                        _Gr.DrawLine(NewPen, 10 + (_dW * 3) + (_i * _dW), 20, 10 + (_dW * 3) + _i * _dW, 30 + _dH * 5)
                    Next _i

                    ' ----- スケジュール ----- ***********************************************************************************************************************************
                    sqlcn = New SQLiteConnection(_DBStr)
                    Try
                        mySQLiteCmd = New SQLiteCommand()
                        Try
                            sqlcn.Open()

                            mySQLiteCmd.Connection = sqlcn
                            ' Databases above version 5 keep schedules with start and end
                            ' date-times. The query compares their date parts as yyyy-MM-dd
                            ' strings, so it returns every entry that overlaps the grid range.
                            ' Older databases store one YMD date per row.
                            If _DBVer > 5 Then
                                mySQLiteCmd.CommandText = "Select *,Date(開始日時) As 開始日,Date(終了日時) As 終了日 From 予定データ Where 終了日 >= @_dt1 And 開始日 <= @_dt2 Order By 開始日時"
                                mySQLiteCmd.Parameters.Add("@_dt1", DbType.String).Value = _rng1.ToString("yyyy-MM-dd")
                                mySQLiteCmd.Parameters.Add("@_dt2", DbType.String).Value = _rng2.ToString("yyyy-MM-dd")
                            Else
                                mySQLiteCmd.CommandText = "Select * From ScheData Where YMD>=@_dt1 And YMD<=@_dt2 Order By YMD,Time1"
                                mySQLiteCmd.Parameters.Add("@_dt1", DbType.Date).Value = _rng1
                                mySQLiteCmd.Parameters.Add("@_dt2", DbType.Date).Value = _rng2
                            End If
                            mySQLiteReader = mySQLiteCmd.ExecuteReader
                            Try
                                Do While mySQLiteReader.Read
                                    With mySQLiteReader
                                        If _DBVer > 5 Then
                                            ' Only the start date places an entry, so a multi-day
                                            ' entry appears in the cell of its start day alone.
                                            _dr = CDate(.Item("開始日時")).Date
                                        Else
                                            _dr = CDate(.Item("YMD"))
                                        End If

                                        ' Entries outside the title range _PrtTtlDt1 to _PrtTtlDt2
                                        ' are skipped, even when they fall inside the grid range.
                                        If _dr < _PrtTtlDt1 OrElse _dr > _PrtTtlDt2 Then
                                        Else
                                            If _DBVer > 5 Then
                                                ' Maps the date to its cell index. Before the month:
                                                ' _rslt minus that month's day count plus the day;
                                                ' for example, _rslt 3, a 30-day previous month and
                                                ' the 28th give cell 1. After the month: the 2nd,
                                                ' with a 31-day month and _rslt 3, gives cell 36.
                                                If _dr < _stm Then
                                                    _i = _rslt - Date.DaysInMonth(_dr.Year, _dr.Month) + _dr.Day
                                                ElseIf _dr > _frt Then
                                                    _i = _dr.Day + _frt.Day + _rslt
                                                Else
                                                    ' Only entries inside the month feed the item
                                                    ' totals; entries in adjacent-month cells add text
                                                    ' only.
                                                    _i = _dr.Day + _rslt
                                                    ' Item numbers 1 to 20 map to array slots 0 to 19.
                                                    _Kpos = _ChgInt(.Item("アイテムNo")) - 1

                                                    ' _BitTime takes the start and end as HH:mm text.
                                                    ' Its result is summed into the durations that the
                                                    ' summary page formats as minutes.
                                                    _wdw = _BitTime(CDate(.Item("開始日時")).ToString("HH:mm"), CDate(.Item("終了日時")).ToString("HH:mm"))
                                                    _CaseCnt(_Kpos) += 1
                                                    _CaseTime(_Kpos) += _wdw

                                                    _TtlCnt += 1
                                                    _TtlTime += _wdw

                                                    ' Version 7 keeps extra data per entry. For items of
                                                    ' sub type 1 it is a yes or no answer, compared
                                                    ' without regard to case, and any other text is
                                                    ' ignored. For sub type 2 it is an integer that is
                                                    ' counted and summed.
                                                    If _DBVer = 7 Then
                                                        If _Item(_Kpos)._ItemSub = 1 Then
                                                            If _ChgStr(.Item("アイテム補助データ")).ToLower = "yes" Then
                                                                _YesCnt(_Kpos) += 1
                                                            ElseIf _ChgStr(.Item("アイテム補助データ")).ToLower = "no" Then
                                                                _NoCnt(_Kpos) += 1
                                                            End If
                                                        ElseIf _Item(_Kpos)._ItemSub = 2 Then
                                                            _IntCaseCnt(_Kpos) += 1
                                                            _IntValCnt(_Kpos) += _ChgInt(.Item("アイテム補助データ"))
                                                        End If
                                                    End If

                                                End If

                                                ' Null or blank comments add nothing. Otherwise the
                                                ' first element from _GetKana is shown, cut to a
                                                ' bare file name when it is a valid path. It is
                                                ' appended in square brackets so the layout step can
                                                ' put it on its own line.
                                                If Not (IsDBNull(.Item("コメント")) OrElse Trim(_ChgStr(.Item("コメント"))) = "") Then
                                                    _GK = _GetKana(Trim(_ChgStr(.Item("コメント"))))
                                                    If Not _GK Is Nothing Then
                                                        If _PathValid(_GK(0)) Then
                                                            _GK(0) = System.IO.Path.GetFileNameWithoutExtension(_GK(0))
                                                        End If
                                                        _Ht(_i - 1) &= " [" & _GK(0) & "]"
                                                    End If
                                                End If
                                            Else
                                                ' Older rows use the same cell mapping, taken from
                                                ' the YMD date.
                                                If _dr < _stm Then
                                                    _i = _rslt - Date.DaysInMonth(_dr.Year, _dr.Month) + _dr.Day
                                                ElseIf _dr > _frt Then
                                                    _i = _dr.Day + _frt.Day + _rslt
                                                Else
                                                    _i = _dr.Day + _rslt
                                                    _Kpos = _ChgInt(.Item("ItemCd")) - 1
                                                    ' Older rows store times as integers such as 930,
                                                    ' which the 00:00 numeric format turns into 09:30
                                                    ' for _BitTime.
                                                    _wdw = _BitTime(_ChgInt(.Item("Time1")).ToString("00:00"), _ChgInt(.Item("Time2")).ToString("00:00"))
                                                    _CaseCnt(_Kpos) += 1
                                                    _CaseTime(_Kpos) += _wdw

                                                    _TtlCnt += 1
                                                    _TtlTime += _wdw

                                                End If

                                                ' Handles the Remark column the same way as the
                                                ' newer comment column above.
                                                If Not (IsDBNull(.Item("Remark")) OrElse Trim(_ChgStr(.Item("Remark"))) = "") Then
                                                    _GK = _GetKana(Trim(_ChgStr(.Item("Remark"))))
                                                    If Not _GK Is Nothing Then
                                                        If _PathValid(_GK(0)) Then
                                                            _GK(0) = System.IO.Path.GetFileNameWithoutExtension(_GK(0))
                                                        End If
                                                        _Ht(_i - 1) &= " [" & _GK(0) & "]"
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End With
                                Loop
                            Finally
                                ' Disposing the reader in Finally releases it even when a row
                                ' conversion throws partway through the loop.
                                If mySQLiteReader IsNot Nothing Then
                                    mySQLiteReader.Dispose()
                                End If
                            End Try

                            sqlcn.Dispose()
                        Finally
                            If mySQLiteCmd IsNot Nothing Then
                                mySQLiteCmd.Dispose()
                            End If
                        End Try
                    Finally
                        If sqlcn IsNot Nothing Then
                            sqlcn.Dispose()
                        End If
                    End Try

                    ' ----- メモ ----- ***********************************************************************************************************************************
                    sqlcn2 = New SQLiteConnection(_DBStr)
                    Try
                        mySQLiteCmd2 = New SQLiteCommand()
                        Try
                            sqlcn2.Open()

                            mySQLiteCmd2.Connection = sqlcn2
                            ' Memos are queried over the same grid range, with DbType.Date
                            ' parameters for both versions. Memos only add text and never touch
                            ' the totals.
                            If _DBVer > 5 Then
                                mySQLiteCmd2.CommandText = "Select * From メモデータ Where 終了日 >= @_dt1 And 開始日 <= @_dt2 Order By 開始日,メモNo"
                            Else
                                mySQLiteCmd2.CommandText = "Select * From ScheData2 Where YMD>=@_dt1 And YMD<=@_dt2 Order By YMD,RqsDt"
                            End If
                            mySQLiteCmd2.Parameters.Add("@_dt1", DbType.Date).Value = _rng1
                            mySQLiteCmd2.Parameters.Add("@_dt2", DbType.Date).Value = _rng2
                            mySQLiteReader2 = mySQLiteCmd2.ExecuteReader
                            Try
                                Do While mySQLiteReader2.Read
                                    With mySQLiteReader2
                                        If _DBVer > 5 Then
                                            ' Memos are placed by their start date alone.
                                            _dr = CDate(.Item("開始日"))
                                        Else
                                            _dr = CDate(.Item("YMD"))
                                        End If

                                        If _dr < _PrtTtlDt1 OrElse _dr > _PrtTtlDt2 Then
                                        Else
                                            If _DBVer > 5 Then
                                                If _dr < _stm Then
                                                    ' Same cell mapping as the schedule pass, with the
                                                    ' terms in a different order; for example, _rslt 3,
                                                    ' a 30-day previous month and the 28th still give
                                                    ' cell 1.
                                                    _i = _dr.Day - Date.DaysInMonth(_dr.Year, _dr.Month) + _rslt
                                                ElseIf _dr > _frt Then
                                                    _i = _dr.Day + _frt.Day + _rslt
                                                Else
                                                    _i = _dr.Day + _rslt
                                                End If

                                                If Not (IsDBNull(.Item("メモ")) OrElse Trim(_ChgStr(.Item("メモ"))) = "") Then
                                                    _GK = _GetKana(Trim(_ChgStr(.Item("メモ"))))
                                                    If Not _GK Is Nothing Then
                                                        If _PathValid(_GK(0)) Then
                                                            _GK(0) = System.IO.Path.GetFileNameWithoutExtension(_GK(0))
                                                        End If
                                                        ' Angle brackets set memos apart from schedule
                                                        ' comments inside a cell.
                                                        _Ht(_i - 1) &= " <" & _GK(0) & ">"
                                                    End If
                                                End If
                                            Else
                                                ' The older memo table uses the same mapping, taken
                                                ' from YMD.
                                                If _dr < _stm Then
                                                    _i = _dr.Day - Date.DaysInMonth(_dr.Year, _dr.Month) + _rslt
                                                ElseIf _dr > _frt Then
                                                    _i = _dr.Day + _frt.Day + _rslt
                                                Else
                                                    _i = _dr.Day + _rslt
                                                End If

                                                If Not (IsDBNull(.Item("Remark")) OrElse Trim(_ChgStr(.Item("Remark"))) = "") Then
                                                    _GK = _GetKana(Trim(_ChgStr(.Item("Remark"))))
                                                    If Not _GK Is Nothing Then
                                                        If _PathValid(_GK(0)) Then
                                                            _GK(0) = System.IO.Path.GetFileNameWithoutExtension(_GK(0))
                                                        End If
                                                        ' Older memos come from Remark and are likewise
                                                        ' wrapped in angle brackets.
                                                        _Ht(_i - 1) &= " <" & _GK(0) & ">"
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End With
                                Loop
                            Finally
                                If mySQLiteReader2 IsNot Nothing Then
                                    mySQLiteReader2.Dispose()
                                End If
                            End Try

                            sqlcn2.Dispose()
                        Finally
                            If mySQLiteCmd2 IsNot Nothing Then
                                mySQLiteCmd2.Dispose()
                            End If
                        End Try
                    Finally
                        If sqlcn2 IsNot Nothing Then
                            sqlcn2.Dispose()
                        End If
                    End Try

                    ' ----- set display main area

                    StrFmt.Alignment = StringAlignment.Near
                    StrFmt.LineAlignment = StringAlignment.Near
                    ' Text is drawn only for cells that gathered any, and uses top-left alignment.
                    For _i = 1 To 37
                        _j = _i Mod 7 - 1
                        If _j < 0 Then
                            _j = 6
                        End If
                        _k = Int((_i - 1) / 7)

                        If _Ht(_i - 1) <> "" Then
                            ' The text area starts 6 units below the cell top, under the day
                            ' number, with a one-unit inset on each side. DrawString clips text
                            ' that overruns this rectangle.
                            _rctf = New RectangleF(10 + _j * _dW + 1, 30 + _k * _dH + 6, _dW - 2, _dH - 7)
                            ' Trim removes the leading space, and each remaining " <" or " ["
                            ' becomes a line break, so every memo and comment starts on a new
                            ' line.
                            _WkStr = Trim(_Ht(_i - 1)).Replace(" <", vbCrLf & "<").Replace(" [", vbCrLf & "[")
                            _Gr.DrawString(_WkStr, New Font("MS UI Gothic", 11), _Brsh, _rctf, StrFmt)
                        End If
                    Next _i

                Finally
                    If Not StrFmt Is Nothing Then
                        StrFmt.Dispose()
                    End If
                End Try
            Else
                ' Every page after the first is the summary page, and it ends the job.
                e.HasMorePages = False

                _Gr.DrawString(_PrtTtlDt1.ToString("yyyy/MM/dd") & "～" & _PrtTtlDt2.ToString("MM/dd"), New Font("MS UI Gothic", 18), _Brsh, 10, _MgnT + 2)
                _Gr.DrawString(Now.ToString("yy/MM/dd HH:mm:ss"), New Font("MS UI Gothic", 12), _Brsh, _PASz.Width - 40, _MgnT + 5)

                ' _Iniy is the y position of the current row and moves down 10 units before each
                ' printed row.
                _Iniy = 20
                StrFmt = New StringFormat()
                Try
                    ' Far alignment right-aligns the counts and times inside their fixed-width
                    ' rectangles.
                    StrFmt.Alignment = StringAlignment.Far

                    For _i = 0 To 19
                        ' Items with blank names are skipped and leave no empty row.
                        If Trim(_Item(_i)._ItemName) <> "" Then
                            _Iniy += 10

                            ' Version 7 items of sub type 1 or 2 show their sub text in
                            ' parentheses after the name when it is not empty.
                            If _DBVer = 7 AndAlso (_Item(_i)._ItemSub = 1 OrElse _Item(_i)._ItemSub = 2) AndAlso _Item(_i)._ItemSubTxt <> "" Then
                                _LIBNM = _Item(_i)._ItemName & "(" & _Item(_i)._ItemSubTxt & ")"
                            Else
                                _LIBNM = _Item(_i)._ItemName
                            End If

                            _Gr.DrawString(_LIBNM, New Font("MS UI Gothic", 12), _Brsh, 30, _Iniy)
                            _LIBNM = _CaseCnt(_i).ToString("#0") & "件 "
                            _rctf = New RectangleF(70, _Iniy, 20, 5)
                            _Gr.DrawString(_LIBNM, New Font("MS UI Gothic", 12), _Brsh, _rctf, StrFmt)

                            ' Durations of 60 or more print as hours plus two-digit minutes, so
                            ' 135 becomes 2時間15分; shorter ones print as minutes only, such as 45分.
                            If _CaseTime(_i) >= 60 Then
                                _LIBNM = Int(_CaseTime(_i) / 60).ToString("#0") & "時間" & (_CaseTime(_i) Mod 60).ToString("00") & "分"
                            Else
                                _LIBNM = (_CaseTime(_i) Mod 60).ToString & "分"
                            End If
                            _rctf = New RectangleF(100, _Iniy, 35, 5)
                            _Gr.DrawString(_LIBNM, New Font("MS UI Gothic", 12), _Brsh, _rctf, StrFmt)

                            ' The extra column shows yes and no counts for sub type 1, or the case
                            ' count and the integer sum for sub type 2.
                            If _DBVer = 7 Then
                                If _Item(_i)._ItemSub = 1 Then
                                    _LIBNM = "Yes " & _YesCnt(_i).ToString("#,0") & "件" & "  No " & _NoCnt(_i).ToString("#,0") & "件"
                                    _Gr.DrawString(_LIBNM, New Font("MS UI Gothic", 12), _Brsh, 140, _Iniy)
                                ElseIf _Item(_i)._ItemSub = 2 Then
                                    _LIBNM = _IntCaseCnt(_i).ToString("#0") & "件" & "  " & _IntValCnt(_i).ToString("#,0")
                                    _Gr.DrawString(_LIBNM, New Font("MS UI Gothic", 12), _Brsh, 140, _Iniy)
                                End If
                            End If
                        End If
                    Next
                    ' The total row goes one step below the last printed item.
                    _Iniy += 10

                    _Gr.DrawString("合計", New Font("MS UI Gothic", 12), _Brsh, 40, _Iniy)
                    _LIBNM = _TtlCnt.ToString("#0") & "件 "
                    _rctf = New RectangleF(70, _Iniy, 20, 5)
                    _Gr.DrawString(_LIBNM, New Font("MS UI Gothic", 12), _Brsh, _rctf, StrFmt)

                    ' Uses the same hours and minutes format as the item rows, with _TtlTime as
                    ' the sum of every in-month duration.
                    If _TtlTime >= 60 Then
                        _LIBNM = Int(_TtlTime / 60).ToString("#0") & "時間" & (_TtlTime Mod 60).ToString("00") & "分"
                    Else
                        _LIBNM = (_TtlTime Mod 60).ToString("#0") & "分"
                    End If
                    _rctf = New RectangleF(100, _Iniy, 35, 5)
                    _Gr.DrawString(_LIBNM, New Font("MS UI Gothic", 12), _Brsh, _rctf, StrFmt)

                Finally
                    If Not StrFmt Is Nothing Then
                        StrFmt.Dispose()
                    End If

                End Try

            End If

        Catch ex As Exception
            ' A failure on either page is logged, and the page keeps whatever was drawn;
            ' HasMorePages keeps any value already set.
            _LogOut(ex)
        End Try

    End Sub


End Module
