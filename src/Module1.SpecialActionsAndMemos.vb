' Reads and writes a SQLite schedule database. It counts schedule rows by exact start and end
' time, keeps SpecialAction rows keyed by date, Time1 and Begin_End, and loads memos for the
' selected date into the shared _Memo list, the memo list box and up to twenty radio buttons. The
' public entry points return early when _DBVer is 0 or _DBStr is empty, while their Old/New
' variants rely on that check already having run. Memo routines choose between two table layouts
' by _DBVer: above 5 uses メモデータ with start and end date ranges, otherwise ScheData2 with one date
' per row. Each routine opens its own connection and sends exceptions to _LogOut instead of
' rethrowing them.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Data.SQLite

Partial Module Module1
    ''' <summary>
    ''' Returns how many 予定データ rows have exactly this start and end datetime pair, and 0 when the
    ''' database is not set up or the query fails. Callers therefore cannot tell "no match" from
    ''' "error".
    ''' </summary>
    Public Function _ChkScdNew(_DtTm1 As Date, _DtTm2 As Date) As Integer

        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Return 0
            Dim _Cnt As Integer = 0

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    ' Both columns must equal the parameters. A row that only overlaps the range,
                    ' or shares just one endpoint, is not counted.
                    _Cmd.CommandText = "Select Count(*) From 予定データ Where 開始日時 = @_dttm1 And 終了日時 = @_dttm2"
                    _Cmd.Parameters.Add("@_dttm1", DbType.DateTime).Value = _DtTm1
                    _Cmd.Parameters.Add("@_dttm2", DbType.DateTime).Value = _DtTm2
                    ' Count(*) comes back as a 64-bit integer and is narrowed to Integer here.
                    _Cnt = CType(_Cmd.ExecuteScalar, Integer)

                    _Conn1.Dispose()
                End Using
            End Using
            Return _Cnt
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Appends one line, prefixed with the current time in brackets, to SQL\SQL_Scd.txt under
    ''' _MyPath using code page 932 (Shift_JIS). The True flag creates the file when absent, but a
    ''' missing SQL folder raises an exception that is only logged.
    ''' </summary>
    Public Sub _WrtSQLScd(_SQL As String)
        Try
            Using _sw As StreamWriter =
                        New StreamWriter(_MyPath & "\SQL\SQL_Scd.txt", True, Encoding.GetEncoding(932))
                _sw.WriteLine("[" & Now.ToString & "] " & _SQL)
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Counts SpecialAction rows matching all three keys: date, Time1 and Begin_End. The
    ''' unset-database case jumps straight to ErrExit, so it returns 0 just like a failed query.
    ''' </summary>
    Public Function _ChkSplAct(_Date As Date, _Time1 As Integer, _BgnEnd As Integer) As Integer
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then GoTo ErrExit
            Dim _Cnt As Integer = 0

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    _Cmd.CommandText = "Select Count(*) From SpecialAction Where YMD = @_dt" &
                                       " And Time1 = @_tm1 And Begin_End = @_b_e"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Date
                    _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                    _Cmd.Parameters.Add("@_b_e", DbType.Int32).Value = _BgnEnd
                    _Cnt = CType(_Cmd.ExecuteScalar, Integer)

                    _Conn1.Dispose()
                End Using
            End Using
            Return _Cnt
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
' Reached both by the early GoTo and by falling out of the Catch block after logging.
ErrExit:
        Return 0
    End Function
    ''' <summary>
    ''' Inserts one SpecialAction row without checking for an existing row with the same keys;
    ''' _ChkSplAct is the separate way to count those.
    ''' </summary>
    Public Sub _AddSplAct(_Date As Date, _Time1 As Integer, _BgnEnd As Integer, _Data As String)
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    ' A Nothing or empty _Data is written as the literal '' rather than NULL, so
                    ' this path never stores NULL in ActData.
                    If String.IsNullOrEmpty(_Data) Then
                        _Cmd.CommandText = "Insert Into SpecialAction (YMD,Time1,Begin_End,ActData)" &
                                           " Values(@_dt,@_tm1,@_b_e,'')"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Date
                        _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                        _Cmd.Parameters.Add("@_b_e", DbType.Int32).Value = _BgnEnd
                    Else
                        _Cmd.CommandText = "Insert Into SpecialAction (YMD,Time1,Begin_End,ActData)" &
                                           " Values(@_dt,@_tm1,@_b_e,@_data)"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Date
                        _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                        _Cmd.Parameters.Add("@_b_e", DbType.Int32).Value = _BgnEnd
                        _Cmd.Parameters.Add("@_data", DbType.String).Value = _Data
                    End If
                    _Cmd.ExecuteNonQuery()

                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Moves SpecialAction rows found by date, _OldTime and Begin_End to _Time1. The date and
    ''' Begin_End cannot change here. If several rows share those keys, all of them are updated.
    ''' </summary>
    Public Sub _UpdSplAct(_Date As Date, _OldTime As Integer, _Time1 As Integer, _BgnEnd As Integer, _Data As String, _AllItem As Boolean)
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    ' With _AllItem True the ActData text is overwritten as well. Otherwise only
                    ' Time1 changes and the existing ActData is kept.
                    If _AllItem Then
                        _Cmd.CommandText = "Update SpecialAction" &
                                       " Set Time1 = @_tm1,ActData = @_data" &
                                       " Where YMD = @_odt And Time1 = @_otm And Begin_End = @_b_e"
                        _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                        _Cmd.Parameters.Add("@_data", DbType.String).Value = _Data
                        _Cmd.Parameters.Add("@_odt", DbType.Date).Value = _Date
                        _Cmd.Parameters.Add("@_otm", DbType.Int32).Value = _OldTime
                        _Cmd.Parameters.Add("@_b_e", DbType.Int32).Value = _BgnEnd
                    Else
                        _Cmd.CommandText = "Update SpecialAction" &
                                       " Set Time1 = @_tm1" &
                                       " Where YMD = @_odt And Time1 = @_otm And Begin_End = @_b_e"
                        _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                        _Cmd.Parameters.Add("@_odt", DbType.Date).Value = _Date
                        _Cmd.Parameters.Add("@_otm", DbType.Int32).Value = _OldTime
                        _Cmd.Parameters.Add("@_b_e", DbType.Int32).Value = _BgnEnd
                    End If
                    _Cmd.ExecuteNonQuery()

                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row matching the three keys. When none match, the statement succeeds and
    ''' nothing changes.
    ''' </summary>
    Public Sub _DelSplAct(_Date As Date, _Time1 As Integer, _BgnEnd As Integer)
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    _Cmd.CommandText = "Delete From SpecialAction Where YMD = @_odt" &
                                       " And Time1 = @_tm1 And Begin_End = @_b_e"
                    _Cmd.Parameters.Add("@_odt", DbType.Date).Value = _Date
                    _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                    _Cmd.Parameters.Add("@_b_e", DbType.Int32).Value = _BgnEnd
                    _Cmd.ExecuteNonQuery()

                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads _Memo for _SelDt through the layout-specific loader, then repaints the twenty
    ''' buttons _TglB_20 down to _TglB_01 from _VldItemCnt and _MemoCnt.
    ''' </summary>
    Public Sub _ReadMemo()
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            If _DBVer > 5 Then
                Call _ReadMemoNew()
            Else
                Call _ReadMemoOld()
            End If

            ' Buttons numbered above _VldItemCnt are reset, then filled from the back with memos
            ' using _Ix = 20 - _i. Example: with _VldItemCnt = 15 and _MemoCnt = 3, buttons 20, 19
            ' and 18 show memos 0, 1 and 2; buttons 17 and 16 are blanked; buttons 15 to 1 are
            ' only unchecked. Memos beyond the free slots get no button.
            For _i As Integer = 20 To 1 Step -1
                _WkSelBtn = CType(_GetCtrlA("_TglB_" & _i.ToString("00")), Windows.Forms.RadioButton)
                ' Every button is unchecked, including those at or below _VldItemCnt whose text
                ' and colours are left alone.
                _WkSelBtn.Checked = False
                If _i > _VldItemCnt Then
                    Dim _Ix As Integer = 20 - _i
                    _WkSelBtn.ForeColor = Drawing.Color.Black
                    _WkSelBtn.BackColor = Drawing.SystemColors.Control
                    _WkSelBtn.Text = ""
                    _WkSelBtn.Tag = ""
                    _WkSelBtn.ContextMenuStrip = _Form_Graf._CMS_TgB
                    _Form_Graf._TT_Graf.SetToolTip(_WkSelBtn, "")
                    ' The red-on-yellow colours are set before _GetKana runs. If it returns
                    ' Nothing, the button stays highlighted but keeps empty text and tag.
                    If _Ix < _MemoCnt Then
                        _WkSelBtn.ForeColor = Drawing.Color.Red
                        _WkSelBtn.BackColor = Drawing.Color.Yellow
                        With _Memo(_Ix)
                            _GK = _GetKana(._Memo)
                            If _GK IsNot Nothing Then
                                ' The label is cut to the first 6 characters, while the tooltip
                                ' carries the full first element of _GetKana's result.
                                If _GK(0).Length > 6 Then
                                    _WkSelBtn.Text = _GK(0).Substring(0, 6)
                                Else
                                    _WkSelBtn.Text = _GK(0)
                                End If
                                ' The tag holds the memo index plus 90, e.g. 92 for the third
                                ' memo. Subtracting 90 gives back the _Memo index.
                                _WkSelBtn.Tag = _Ix + 90
                                _Form_Graf._TT_Graf.SetToolTip(_WkSelBtn, _GK(0))
                            End If
                        End With
                    End If
                End If
            Next
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads memos from ScheData2 rows dated exactly _SelDt, in RqsDt order. Rows with a blank
    ''' Remark are skipped, and each kept row gets a running _MemoNo starting at 1.
    ''' </summary>
    Public Sub _ReadMemoOld()
        Try
            ' The list box, list and count are cleared before the query. If reading fails partway,
            ' they hold only the rows read before the exception.
            _Form_Memo._LB_Memo.Items.Clear()
            _Memo.Clear()
            _MemoCnt = 0
            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    ' ROWID is selected explicitly because it becomes _MemoID.
                    _Cmd.CommandText = "Select *,ROWID From ScheData2 Where YMD = @_dt Order By RqsDt"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                    Using _Rd1 As SQLiteDataReader = _Cmd.ExecuteReader
                        Do While _Rd1.Read
                            With _Rd1
                                Dim _StrWk = _ChgStr(!Remark)
                                If _StrWk <> "" Then
                                    _MemoCnt += 1
                                    _WkStrct_Memo = New _MemoStrct
                                    _WkStrct_Memo._Memo = _StrWk
                                    _Form_Memo._LB_Memo.Items.Add(_StrWk)
                                    ' This layout stores one date per row, so start and end are
                                    ' both the selected date and _MemoData is empty.
                                    _WkStrct_Memo._StartDt = _SelDt
                                    _WkStrct_Memo._EndDt = _SelDt
                                    _WkStrct_Memo._MemoID = _ChgInt(!ROWID)
                                    _WkStrct_Memo._MemoData = ""
                                    _WkStrct_Memo._MemoNo = _MemoCnt
                                    ' When RqsDt is NULL, _RqsDt keeps whatever value the new
                                    ' structure was given.
                                    If Not IsDBNull(!RqsDt) Then _WkStrct_Memo._RqsDt = CType(!RqsDt, Date)
                                    _Memo.Add(_WkStrct_Memo)
                                End If
                            End With
                        Loop
                    End Using
                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads memos whose 開始日–終了日 range includes _SelDt, ordered by start date then メモNo. Blank メモ
    ''' text is skipped, as in the old layout.
    ''' </summary>
    Public Sub _ReadMemoNew()
        Try
            _Form_Memo._LB_Memo.Items.Clear()
            _Memo.Clear()
            _MemoCnt = 0
            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    _Cmd.CommandText = "Select * From メモデータ Where 開始日 <= @_dt And 終了日 >= @_dt Order By 開始日,メモNo"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                    Using _Rd1 As SQLiteDataReader = _Cmd.ExecuteReader
                        Do While _Rd1.Read
                            With _Rd1
                                Dim _StrWk = _ChgStr(!メモ)
                                If _StrWk <> "" Then
                                    _MemoCnt += 1
                                    _WkStrct_Memo = New _MemoStrct
                                    _WkStrct_Memo._Memo = _StrWk
                                    _WkStrct_Memo._StartDt = !開始日
                                    _WkStrct_Memo._EndDt = !終了日
                                    ' Unlike the old layout, _MemoNo and _MemoID come from stored
                                    ' columns rather than a counter or ROWID, and _RqsDt is always
                                    ' _NullDate.
                                    _WkStrct_Memo._MemoNo = _ChgInt(!メモNo)
                                    _WkStrct_Memo._MemoData = _ChgStr(!データ)
                                    _WkStrct_Memo._MemoID = _ChgInt(!ID)
                                    _WkStrct_Memo._RqsDt = _NullDate
                                    _Form_Memo._LB_Memo.Items.Add(_StrWk)
                                    _Memo.Add(_WkStrct_Memo)
                                End If
                            End With
                        Loop
                    End Using
                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds _UseMemo as a list of candidate memo texts, choosing the query by _DBVer.
    ''' </summary>
    Public Sub _UsedMemoList()
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            If _DBVer > 5 Then
                Call _UsedMemoListNew()
            Else
                Call _UsedMemoListOld()
            End If
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills _UseMemo with the default memo lines first, in their typed order. It then adds up to
    ''' 20 of the most frequent Remark values from _SelDt minus 40 days through _SelDt plus 40 days,
    ''' most frequent first, ties by text.
    ''' </summary>
    Public Sub _UsedMemoListOld()
        Try
            Dim _Date1, _Date2 As Date
            Dim _WkMemo, _WkMemo2() As String
            Dim _AddMemo As String

            ' Splitting on CRLF and LF with RemoveEmptyEntries drops blank lines. Repeated default
            ' lines are all kept, because only the database values are checked with Contains.
            Dim _sp As String() = {vbCrLf, vbLf}
            _Date1 = DateAdd(DateInterval.Day, -40, _SelDt)
            _Date2 = DateAdd(DateInterval.Day, 40, _SelDt)

            _UseMemo.Clear()

            _WkMemo2 = _Form_Opt._TB_DftMemo.Text.Split(_sp, StringSplitOptions.RemoveEmptyEntries)
            For Each _WkMemo In _WkMemo2
                If _WkMemo <> "" Then _UseMemo.Add(_WkMemo)
            Next

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    ' Limit 20 applies before duplicates of default lines are removed, so fewer
                    ' than 20 database values may be added.
                    _Cmd.CommandText = "Select Remark,Count(*) As Cnt From ScheData2" &
                                       " Where YMD >= @_dt1 And YMD <= @_dt2" &
                                       " Group By Remark Having Remark <> '' Order By Count(*) Desc,Remark Limit 20"
                    _Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _Date1
                    _Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _Date2

                    Using _Rd1 As SQLiteDataReader = _Cmd.ExecuteReader
                        Do While _Rd1.Read
                            With _Rd1
                                _AddMemo = _ChgStr(!Remark)
                                If _AddMemo <> "" AndAlso Not _UseMemo.Contains(_AddMemo) Then _UseMemo.Add(_AddMemo)
                            End With
                        Loop
                    End Using
                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same result shape as the old version, but a memo is counted when its date range overlaps the
    ''' window. That is, it must end on or after _SelDt - 40 and start on or before _SelDt + 40, so
    ''' one long-running memo counts once per stored row, not per day.
    ''' </summary>
    Public Sub _UsedMemoListNew()
        Try
            Dim _Date1, _Date2 As Date
            Dim _WkMemo, _WkMemo2() As String
            Dim _AddMemo As String

            Dim _sp As String() = {vbCrLf, vbLf}
            _Date1 = DateAdd(DateInterval.Day, -40, _SelDt)
            _Date2 = DateAdd(DateInterval.Day, 40, _SelDt)

            _UseMemo.Clear()

            _WkMemo2 = _Form_Opt._TB_DftMemo.Text.Split(_sp, StringSplitOptions.RemoveEmptyEntries)
            For Each _WkMemo In _WkMemo2
                If _WkMemo <> "" Then _UseMemo.Add(_WkMemo)
            Next

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    _Cmd.CommandText = "Select メモ,Count(*) As Cnt From メモデータ" &
                                       " Where 終了日 >= @_dt1 And 開始日 <= @_dt2" &
                                       " Group By メモ Having メモ <> '' Order By Count(*) Desc,開始日,メモNo Limit 20"
                    _Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _Date1
                    _Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _Date2

                    Using _Rd1 As SQLiteDataReader = _Cmd.ExecuteReader
                        Do While _Rd1.Read
                            With _Rd1
                                _AddMemo = _ChgStr(!メモ)
                                If _AddMemo <> "" AndAlso Not _UseMemo.Contains(_AddMemo) Then _UseMemo.Add(_AddMemo)
                            End With
                        Loop
                    End Using
                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For the old layout, only _MemoStr and _Date1 are stored; _MemoData and _Date2 are not used
    ''' on that path.
    ''' </summary>
    Public Sub _AdMemo(_MemoStr As String, _MemoData As String, _Date1 As Date, _Date2 As Date)
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            If _DBVer > 5 Then
                Call _AdMemoNew(_MemoStr, _MemoData, _Date1, _Date2)
            Else
                Call _AdMemoOld(_MemoStr, _Date1)
            End If
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns without inserting when _ChkMemo(_MemoStr) is True. Otherwise it inserts a ScheData2
    ''' row with RqsDt set to the current time, and since _ReadMemoOld sorts by RqsDt, the new memo
    ''' lists after earlier ones for that date.
    ''' </summary>
    Public Sub _AdMemoOld(_MemoStr As String, _Date As Date)
        Try
            If _ChkMemo(_MemoStr) Then Exit Sub

            Using _Conn1 As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Conn1.Open()
                    _Cmd.Connection = _Conn1

                    _Cmd.CommandText = "Insert Into ScheData2 (YMD,Remark,RqsDt)" &
                                       " Values(@_dt,@_memo,@_dt2)"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Date
                    _Cmd.Parameters.Add("@_memo", DbType.String).Value = _MemoStr
                    _Cmd.Parameters.Add("@_dt2", DbType.DateTime).Value = Now
                    _Cmd.ExecuteNonQuery()
                    _Conn1.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub

End Module
