' Copies a stored template onto the selected date, keeps a change stamp in the database, and
' checks whether the day before the selected date has any schedule rows. Every method picks its
' tables by schema version in _DBVer. Above version 5 it uses the Japanese-named tables. Otherwise
' it uses the older English-named tables. _CopyTmplt reads each group of template rows into the
' shared module fields _WkDS and _WkDA on a short-lived connection. It then inserts the rows
' through one transaction, commits, stamps the change and reloads the views. _Chk_Dirty and
' _Wrt_Dirty share the stamp in action master row 99 and the in-memory time _DtyChkTim.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.SQLite
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports IWshRuntimeLibrary
Imports OzCalendar
Imports OzPB
Imports OzTNLV
Imports OzUD
Imports OzScheduler.clsCmn
Imports System.Media
Imports OzSPI
Imports WMPLib

Partial Module Module1

    ''' <summary>
    ''' _SelIdx -1 means use the template flagged as default; any other value indexes _Tmplt
    ''' directly. If no default is found, _Dt and _No keep their initial values and the reads below
    ''' return the rows matching those values.
    ''' </summary>
    Public Sub _CopyTmplt(ByVal _SelIdx As Integer)

        Dim _Dt As DateTime
        Dim _No As Integer
        Dim _TrCnct As SQLiteConnection = Nothing
        Dim _Tr As SQLiteTransaction = Nothing

        Try

            ' Returns before touching the status bar when no schema version or connection string
            ' is set.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            _Form_Base._Sts.Text = "テンプレートコピー開始"
            ' Refresh paints the status text at once, because the rest of the method runs
            ' synchronously on this thread.
            _Form_Base.Refresh()

            If _SelIdx = -1 Then
                ' The loop bound is inclusive of _TmpltCnt, and the first template flagged as
                ' default wins.
                For i As Integer = 0 To _TmpltCnt
                    If _Tmplt(i)._TmpltDft = True Then
                        _Dt = _Tmplt(i)._TmpltDt
                        _No = _Tmplt(i)._TmpltNo
                        Exit For
                    End If
                Next

            Else
                _Dt = _Tmplt(_SelIdx)._TmpltDt
                _No = _Tmplt(_SelIdx)._TmpltNo
            End If

            ' Template rows are read on their own connection before the transaction connection is
            ' opened. The result lands in the module-level _WkDS, which each later read replaces,
            ' so every insert loop must finish before the next Fill.
            Using _Cnct As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand

                    _Cnct.Open()
                    _Cmd.Connection = _Cnct

                    ' Newer templates are keyed by template number; older ones are keyed by the
                    ' template's date.
                    If _DBVer > 5 Then
                        _Cmd.CommandText = "Select * From 予定テンプレート Where テンプレートNo = @_no Order By 開始時刻"
                        _Cmd.Parameters.Add("@_no", DbType.Int32).Value = _No
                        _WkDS = New DataSet("予定テンプレート")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = _Cmd
                        _WkDA.Fill(_WkDS, "予定テンプレート")
                    Else
                        _Cmd.CommandText = "Select * From TemplateData Where YMD = @_dt Order By Time1"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Dt
                        _WkDS = New DataSet("TemplateData")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = _Cmd
                        _WkDA.Fill(_WkDS, "TemplateData")
                    End If
                    _Cnct.Dispose()
                End Using
            End Using

            Dim _Dr As DataRow
            ' One connection and transaction serve all three insert loops, so schedules, memos and
            ' special actions are committed together or not at all.
            _TrCnct = New SQLiteConnection(_DBStr)
            _TrCnct.Open()
            _Tr = _TrCnct.BeginTransaction()
            For i As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                _Dr = _WkDS.Tables(0).Rows(i)
                ' Every row is inserted through one shared transaction. An exception midway
                ' rolls back the earlier rows and skips the status text and screen refresh
                ' below.
                Using _Cmd As New SQLiteCommand

                    _Cmd.Connection = _TrCnct
                    _Cmd.Transaction = _Tr

                    If _DBVer > 5 Then
                        _Cmd.CommandText = "Insert Into 予定データ (開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント) Values(@_dttm1,@_dttm2,@_item,@_bgn,@_bgndata,@_ntim,@_end,@_enddata,@_cmnt)"
                        ' Start and end times are stored as HHMM integers. For example, 930 gives
                        ' 930 \ 100 = 9 hours and 930 Mod 100 = 30 minutes, so the row starts at
                        ' 09:30 on the selected date. An end time of 2400 gives midnight of the
                        ' following day.
                        Dim _Wk As DateTime = _SelDt.Date()
                        Dim _Wk2 As DateTime = _Wk.AddHours(_ChgInt(_Dr("開始時刻")) \ 100)
                        Dim _dttm1 As DateTime = _Wk2.AddMinutes(_ChgInt(_Dr("開始時刻")) Mod 100)
                        _Cmd.Parameters.Add("@_dttm1", DbType.DateTime).Value = _dttm1
                        _Wk = _SelDt.Date()
                        _Wk2 = _Wk.AddHours(_ChgInt(_Dr("終了時刻")) \ 100)
                        Dim _dttm2 As DateTime = _Wk2.AddMinutes(_ChgInt(_Dr("終了時刻")) Mod 100)

                        _Cmd.Parameters.Add("@_dttm2", DbType.DateTime).Value = _dttm2
                        _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _ChgInt(_Dr("アイテムNo"))
                        _Cmd.Parameters.Add("@_bgn", DbType.Int32).Value = _ChgInt(_Dr("開始時動作"))
                        _Cmd.Parameters.Add("@_bgndata", DbType.String).Value = _ChgStr(_Dr("開始時動作データ"))
                        _Cmd.Parameters.Add("@_ntim", DbType.Int32).Value = _ChgInt(_Dr("予告時間"))
                        _Cmd.Parameters.Add("@_end", DbType.Int32).Value = _ChgInt(_Dr("終了時動作"))
                        _Cmd.Parameters.Add("@_enddata", DbType.String).Value = _ChgStr(_Dr("終了時動作データ"))
                        _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _ChgStr(_Dr("コメント"))
                        ' When _RqOutSQL is set, the same insert is also passed to _WrtSQLScd as
                        ' literal SQL text. Single quotes in text values are doubled so each value
                        ' stays inside its quoted literal.
                        If _RqOutSQL Then
                            _WrtSQLScd("Insert Into 予定データ (開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント) Values('" & _
                                       _dttm1.ToString("yyyy-MM-dd HH:mm:ss") & "','" & _
                                       _dttm2.ToString("yyyy-MM-dd HH:mm:ss") & "'," & _
                                       _ChgInt(_Dr("アイテムNo")).ToString & "," & _
                                       _ChgInt(_Dr("開始時動作")).ToString & ",'" & _
                                       _ChgStr(_Dr("開始時動作データ")).Replace("'", "''") & "'," & _
                                       _ChgInt(_Dr("予告時間")).ToString & "," & _
                                       _ChgInt(_Dr("終了時動作")).ToString & ",'" & _
                                       _ChgStr(_Dr("終了時動作データ")).Replace("'", "''") & "','" & _
                                       _ChgStr(_Dr("コメント")).Replace("'", "''") & "')")

                        End If

                    Else
                        ' The older schema copies the HHMM times unchanged and stores the selected
                        ' date separately in YMD.
                        _Cmd.CommandText = "Insert Into ScheData (YMD,Time1,Time2,Itemcd,BeginScd,EndScd,Remark) Values(@_dt,@_tm1,@_tm2,@_item,@_bgn,@_end,@_cmnt)"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt.Date()
                        _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _ChgInt(_Dr("Time1"))
                        _Cmd.Parameters.Add("@_tm2", DbType.Int32).Value = _ChgInt(_Dr("Time2"))
                        _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _ChgInt(_Dr("ItemCd"))
                        _Cmd.Parameters.Add("@_bgn", DbType.Int32).Value = _ChgInt(_Dr("BeginScd"))
                        _Cmd.Parameters.Add("@_end", DbType.Int32).Value = _ChgInt(_Dr("EndScd"))
                        _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _ChgStr(_Dr("Remark"))

                    End If


                    _Cmd.ExecuteNonQuery()

                End Using
            Next

            Using _Cnct As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand

                    _Cnct.Open()
                    _Cmd.Connection = _Cnct

                    If _DBVer > 5 Then
                        ' Memo templates are read only after every schedule row has been inserted,
                        ' because this read overwrites _WkDS.
                        _Cmd.CommandText = "Select * From メモテンプレート Where テンプレートNo = @_no Order By メモNo"
                        _Cmd.Parameters.Add("@_no", DbType.Int32).Value = _No
                        _WkDS = New DataSet("メモテンプレート")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = _Cmd
                        _WkDA.Fill(_WkDS, "メモテンプレート")
                    Else
                        _Cmd.CommandText = "Select * From TemplateData2 Where YMD = @_dt Order By RqsDt"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Dt
                        _WkDS = New DataSet("TemplateData2")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = _Cmd
                        _WkDA.Fill(_WkDS, "TemplateData2")
                    End If

                    _Cnct.Dispose()
                End Using
            End Using

            Dim _Dr2 As DataRow
            For i As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                _Dr2 = _WkDS.Tables(0).Rows(i)
                Using _Cmd As New SQLiteCommand

                    _Cmd.Connection = _TrCnct
                    _Cmd.Transaction = _Tr

                    If _DBVer > 5 Then
                        _Cmd.CommandText = "Insert Into メモデータ (開始日,終了日,メモNo,メモ,データ) Values(@_dt1,@_dt2,@_no,@_memo,@_data)"
                        ' Start and end date are both the selected date, so each copied memo
                        ' covers that single day.
                        _Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _SelDt.Date
                        _Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _SelDt.Date
                        _Cmd.Parameters.Add("@_no", DbType.Int32).Value = _ChgInt(_Dr2("メモNo"))
                        _Cmd.Parameters.Add("@_memo", DbType.String).Value = _ChgStr(_Dr2("メモ"))
                        _Cmd.Parameters.Add("@_data", DbType.String).Value = _ChgStr(_Dr2("データ"))
                        If _RqOutSQL Then
                            ' Memo inserts are echoed as literal SQL text through _WrtSQLMemo,
                            ' with the same quote doubling.
                            _WrtSQLMemo("Insert Into メモデータ (開始日,終了日,メモNo,メモ,データ) Values('" & _
                                       _SelDt.ToString("yyyy-MM-dd HH:mm:ss") & "','" & _
                                       _SelDt.ToString("yyyy-MM-dd HH:mm:ss") & "'," & _
                                       _ChgInt(_Dr2("メモNo")).ToString & ",'" & _
                                       _ChgStr(_Dr2("メモ")).Replace("'", "''") & "','" & _
                                       _ChgStr(_Dr2("データ")).Replace("'", "''") & "')")
                        End If

                    Else
                        ' RqsDt is copied from the template unchanged. If a row has a null RqsDt,
                        ' CDate throws, which aborts and rolls back the whole copy.
                        _Cmd.CommandText = "Insert Into ScheData2 (YMD,Remark,RqsDt) Values(@_dt,@_memo,@_dt2)"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                        _Cmd.Parameters.Add("@_memo", DbType.String).Value = _ChgStr(_Dr2("Remark"))
                        _Cmd.Parameters.Add("@_dt2", DbType.Date).Value = CDate(_Dr2("RqsDt"))
                    End If

                    _Cmd.ExecuteNonQuery()

                End Using
            Next

            ' Special action templates exist only in schema versions below 6.
            If _DBVer < 6 Then

                Using _Cnct As New SQLiteConnection(_DBStr)
                    Using _Cmd As New SQLiteCommand

                        _Cnct.Open()
                        _Cmd.Connection = _Cnct

                        _Cmd.CommandText = "Select * From TemplateSA Where YMD = @_dt Order By Time1"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Dt
                        _WkDS = New DataSet("TemplateSA")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = _Cmd
                        _WkDA.Fill(_WkDS, "TemplateSA")

                        _Cnct.Dispose()
                    End Using
                End Using

                Dim _Dr3 As DataRow
                For i As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                    _Dr3 = _WkDS.Tables(0).Rows(i)
                    Using _Cmd As New SQLiteCommand

                        _Cmd.Connection = _TrCnct
                        _Cmd.Transaction = _Tr

                        _Cmd.CommandText = "Insert Into SpecialAction (YMD,Time1,Begin_End,ActData) Values(@_dt,@_tm1,@_b_e,@_data)"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt.Date
                        _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _ChgInt(_Dr3("Time1"))
                        _Cmd.Parameters.Add("@_b_e", DbType.Int32).Value = _ChgInt(_Dr3("Begin_End"))
                        _Cmd.Parameters.Add("@_data", DbType.String).Value = _ChgStr(_Dr3("ActData"))

                        _Cmd.ExecuteNonQuery()
                    End Using
                Next

            End If

            ' Commit is reached only if every insert succeeded. On any exception, Finally disposes
            ' the uncommitted transaction, and SQLite rolls it back.
            _Tr.Commit()

            ' The change stamp is written only for newer schemas, and _Wrt_Dirty itself does
            ' nothing below version 7.
            If _DBVer > 5 Then
                Call _Wrt_Dirty()
            End If

            _Form_Base._Sts.Text = "テンプレートコピー終了"
            _Form_Base.Refresh()

            ' The schedule, graph and month views are reloaded only after the commit, so they show
            ' the copied rows.
            Call _ReadScd()
            Call _Graf()
            Call _ReadMonth(False)

        Catch ex As Exception
            ' Errors are logged and not rethrown, so the caller cannot tell a failed copy from a
            ' successful one.
            Call _LogOut(ex)
        Finally
            If _Tr IsNot Nothing Then _Tr.Dispose()
            If _TrCnct IsNot Nothing Then _TrCnct.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets _IsDirty when the time stamp stored in action master row 99 is later than _DtyChkTim,
    ''' the last time this process checked or wrote the stamp.
    ''' </summary>
    Public Sub _Chk_Dirty()

        Try
            ' The flag is cleared first, so an early return or an error leaves it False.
            _IsDirty = False

            If _DBVer < 7 Then Return

            Dim cnt As Integer = -1

            Using _Cnct As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Cnct.Open()
                    _Cmd.Connection = _Cnct

                    _Cmd.CommandText = "Select Count(*) From 動作マスター Where 動作No = 99"
                    cnt = CInt(_Cmd.ExecuteScalar)
                    _Cnct.Dispose()
                End Using
            End Using
            ' Creates row 99 with the current time when it is missing. Both the read below and the
            ' update in _Wrt_Dirty need this row to exist.
            If cnt <= 0 Then
                Using _Cnct As New SQLiteConnection(_DBStr)
                    Using _Cmd As New SQLiteCommand

                        _Cnct.Open()
                        _Cmd.Connection = _Cnct

                        _Cmd.CommandText = "Insert Into 動作マスター (動作No,動作名称) Values(@_no,@_dttm)"
                        _Cmd.Parameters.Clear()
                        _Cmd.Parameters.Add("@_no", DbType.Int32).Value = 99
                        _Cmd.Parameters.Add("@_dttm", DbType.String).Value = Now.ToString("yyyy/MM/dd HH:mm:ss")

                        _Cmd.ExecuteNonQuery()
                        _Cnct.Dispose()
                    End Using
                End Using
            End If
            Using _Cnct As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand

                    _Cnct.Open()
                    _Cmd.Connection = _Cnct

                    _Cmd.CommandText = "Select * From 動作マスター Where 動作No = 99"

                    Using _Rd As SQLiteDataReader = _Cmd.ExecuteReader
                        ' The result of Read is not checked. The row is expected to exist because
                        ' of the insert above.
                        _Rd.Read()
                        Dim _tmp As String = _ChgStr(_Rd("動作名称"))
                        ' The stamp is parsed by fixed positions in yyyy/MM/dd HH:mm:ss.
                        ' Characters 0 to 9 give the date, 11 to 12 the hour, 14 to 15 the minute
                        ' and 17 to 18 the second. For example, "yyyy/MM/dd 13:45:07" gives that
                        ' date plus 13 hours, 45 minutes and 7 seconds.
                        If IsDate(_tmp) Then
                            Dim _DtTm As DateTime = DateValue(_tmp.Substring(0, 10))
                            Dim _DtTm2 As DateTime = _DtTm.AddHours(CInt(_tmp.Substring(11, 2)))
                            Dim _DtTm3 As DateTime = _DtTm2.AddMinutes(CInt(_tmp.Substring(14, 2)))
                            Dim _DtTm4 As DateTime = _DtTm3.AddSeconds(CInt(_tmp.Substring(17, 2)))
                            ' _DtyChkTim moves to now whenever a newer stamp is seen, so the same
                            ' stamp is reported as dirty only once.
                            If _DtTm4 > _DtyChkTim Then
                                _IsDirty = True
                                _DtyChkTim = Now
                            End If
                        End If
                    End Using
                    _Cnct.Dispose()
                End Using
            End Using

        Catch ex As Exception
            Call _LogOut(ex)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current time into row 99 to mark the database as changed. This is only an update,
    ''' so when row 99 does not exist yet, no row changes.
    ''' </summary>
    Public Sub _Wrt_Dirty()

        Try

            If _DBVer < 7 Then Return

            Using _Cnct As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand

                    _Cnct.Open()
                    _Cmd.Connection = _Cnct

                    _Cmd.CommandText = "Update 動作マスター Set 動作名称 = @_dttm Where 動作No = 99"
                    _Cmd.Parameters.Clear()
                    _Cmd.Parameters.Add("@_dttm", DbType.String).Value = Now.ToString("yyyy/MM/dd HH:mm:ss")

                    _Cmd.ExecuteNonQuery()
                    _Cnct.Dispose()
                End Using
            End Using

            ' _DtyChkTim is set after the write, so the stamp this process just wrote is not later
            ' reported as dirty by _Chk_Dirty.
            _DtyChkTim = Now

        Catch ex As Exception
            Call _LogOut(ex)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Sets _AlwYD to True when the day before _SelDt has at least one schedule row. DateAdd
    ''' handles month and year boundaries, so a selected 1st checks the last day of the previous
    ''' month.
    ''' </summary>
    Public Sub _ChkPrv()
        Try

            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            ' The flag is cleared before the query, so a failed query leaves it False.
            _AlwYD = False

            Dim _Cnt As Integer
            Using _Cnct As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Cnct.Open()
                    _Cmd.Connection = _Cnct

                    If _DBVer > 5 Then
                        Dim _YD As DateTime = DateAdd(DateInterval.Day, -1, _SelDt)
                        ' The newer schema matches rows by comparing the date part of 開始日時 with a
                        ' yyyy-MM-dd string. ExecuteScalar returns the first column, so the extra
                        ' date column does not affect the count.
                        _Cmd.CommandText = "Select Count(*),Date(開始日時) As 開始日 From 予定データ Where 開始日 = '" & _YD.ToString("yyyy-MM-dd") & "' Order By 開始日時"
                    Else
                        _Cmd.CommandText = "Select Count(*) From ScheData Where YMD = @_dt Order By Time1"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = DateAdd(DateInterval.Day, -1, _SelDt)
                    End If

                    _Cnt = CInt(_Cmd.ExecuteScalar())

                    ' Any count above zero allows the previous day, and zero or less disallows it.
                    If _Cnt > 0 Then
                        _AlwYD = True
                    Else
                        _AlwYD = False
                    End If

                    _Cnct.Dispose()
                End Using
            End Using

        Catch ex As Exception
            Call _LogOut(ex)
        Finally
        End Try
    End Sub


End Module
