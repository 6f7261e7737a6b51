' Reads and writes memos in an SQLite database, where the value of _DBVer picks one of two table
' layouts: above 5, the メモデータ table, whose rows cover a start-to-end date range and are keyed by
' ID and メモNo; otherwise, the ScheData2 table, keyed by YMD, Remark and RqsDt. Public entry points
' check that the version and connection string are set, then hand off to an Old or New routine.
' Updates and deletes take their original keys from the module-level _Memo collection through an
' index. New-layout writes call _Wrt_Dirty and, from version 7 with _RqOutSQL set, append a
' readable copy of the statement to a text log. _ChkTmplt reloads the template list into _Tmplt
' and two form lists.
Option Explicit On

Partial Module Module1

    '*****************************************************************************
    '　機　能：新規メモ追加
    '　引　数：_MemoStr   - メモ
    '　　　　：_MemoData  - データ
    '　　　　：_Date1     - 対象開始日
    '　　　　：_Date2     - 対象終了日
    '　返て値：なし
    '*****************************************************************************
    Public Sub _AdMemoNew(ByVal _MemoStr As String, ByVal _MemoData As String, ByVal _Date1 As Date, _
                          ByVal _Date2 As Date)

        Dim _Strc1 As String()

        ' Always writes to the メモデータ layout and does not check _DBVer itself. The duplicate test
        ' goes through _ChkMemo, which checks the memo text against _SelDt rather than against
        ' _Date1, and returns False when the version is unknown. Any exception, including one from
        ' the insert, is logged and the method returns without calling _Wrt_Dirty.
        Try
            '既に登録済なら終わる
            If _ChkMemo(_MemoStr) = True Then Exit Sub

            ' Each database routine in this module opens its own connection from _DBStr and closes
            ' it before returning, so no connection or transaction is shared between calls.
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn

                    _Cmd.CommandText = "Insert Into メモデータ (開始日,終了日,メモNo,メモ,データ) Values(@_dt1,@_dt2,@_no,@_memo,@_data)"
                    _Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _Date1
                    _Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _Date2
                    ' The new memo number is one past the highest メモNo among rows whose start date
                    ' equals _Date1. For example, rows numbered 1, 2 and 3 on that start date give
                    ' 4, and no rows (or a version of 5 or lower, where _GetLastMemoNo returns 0)
                    ' give 1.
                    _Cmd.Parameters.Add("@_no", DbType.Int32).Value = _GetLastMemoNo(_Date1) + 1
                    _Cmd.Parameters.Add("@_memo", DbType.String).Value = _MemoStr
                    _Cmd.Parameters.Add("@_data", DbType.String).Value = _MemoData

                    _Cmd.ExecuteNonQuery()
                    ' The connection is released here, before the optional log write, and the
                    ' enclosing Using disposes it again on exit.
                    _Cn.Dispose()

                    'SQLを出力するなら
                    If _DBVer >= 7 AndAlso _RqOutSQL = True Then
                        ' The log text is only a record built by joining literal values into the
                        ' statement; it is not run against the database. Eleven pieces are joined,
                        ' slots 0 to 10.
                        ReDim _Strc1(10)
                        _Strc1(0) = "Insert Into メモデータ (開始日,終了日,メモNo,メモ,データ) Values('"
                        ' Dates go into the log as "yyyy-MM-dd HH:mm:ss", so a date-only value
                        ' appears with a 00:00:00 time.
                        _Strc1(1) = _Date1.ToString("yyyy-MM-dd HH:mm:ss")
                        _Strc1(2) = "','"
                        _Strc1(3) = _Date2.ToString("yyyy-MM-dd HH:mm:ss")
                        _Strc1(4) = "',"
                        ' After the insert the highest number is the new memo's own.
                        _Strc1(5) = _GetLastMemoNo(_Date1).ToString()
                        _Strc1(6) = ",'"
                        _Strc1(7) = _MemoStr
                        _Strc1(8) = "','"
                        _Strc1(9) = _MemoData
                        _Strc1(10) = "')"
                        _WrtSQLMemo(String.Concat(_Strc1))
                    End If
                End Using
            End Using
            ' Runs only when the insert (and any log write) finished without an exception, and
            ' also runs when the SQL log is off.
            _Wrt_Dirty()

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：メモの更新
    '　引　数：_Idx     - メモ構造体カウンター
    '　　　　：_MemoStr - 新メモ
    '　　　　：_Date    - 日付
    '　返り値：なし
    '*****************************************************************************
    Public Sub _UpdMemo(ByVal _Idx As Integer, ByVal _MemoStr As String, ByVal _MemoData As String, _
                        ByVal _Date1 As Date, ByVal _Date2 As Date)

        ' Dispatcher for memo updates. It does nothing when _DBVer is 0 or no connection string is
        ' set. Exceptions from the chosen routine are caught there, so this Catch mostly guards
        ' the dispatch itself.
        Try
            'バージョン不明なら終わる
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            ' The old layout has no data or end-date column in its update, so for version 5 and
            ' below _MemoData and _Date2 are dropped and only the text and _Date1 are passed on.
            If _DBVer > 5 Then
                _UpdMemoNew(_Idx, _MemoStr, _MemoData, _Date1, _Date2)
            Else
                _UpdMemoOld(_Idx, _MemoStr, _Date1)
            End If

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：メモの更新（旧）
    '　引　数：_Idx     - メモ構造体カウンター
    '　　　　：_MemoStr - 新メモ
    '　　　　：_Date    - 日付
    '　返り値：なし
    '*****************************************************************************
    Public Sub _UpdMemoOld(ByVal _Idx As Integer, ByVal _NewMemo As String, ByVal _Date As Date)

        Try
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn

                    ' The original row is found by the start date, text and RqsDt held in
                    ' _Memo(_Idx), so _Memo must still reflect the database. If another row
                    ' matches all three, it is updated too. If none matches, nothing changes and
                    ' no error is raised.
                    _Cmd.CommandText = "Update ScheData2 Set Remark = @_memo,YMD = @_dt" & _
                                       " Where YMD = @_orgdt And Remark = @_orgmemo And RqsDt = @_dt2"

                    _Cmd.Parameters.Add("@_memo", DbType.String).Value = _NewMemo
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Date
                    ' An _Idx outside _Memo throws here, and the Catch only logs it.
                    _Cmd.Parameters.Add("@_orgdt", DbType.Date).Value = _Memo(_Idx)._StartDt
                    _Cmd.Parameters.Add("@_orgmemo", DbType.String).Value = _Memo(_Idx)._Memo
                    _Cmd.Parameters.Add("@_dt2", DbType.DateTime).Value = _Memo(_Idx)._RqsDt

                    _Cmd.ExecuteNonQuery()
                    _Cn.Dispose()
                End Using
            End Using

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：メモの更新（新）
    '　引　数：_Idx     - メモ構造体カウンター
    '　　　　：_MemoStr - 新メモ
    '　　　　：_Date1   - 対象開始日
    '　　　　：_Date2   - 対象終了日
    '　返り値：なし
    '*****************************************************************************
    Public Sub _UpdMemoNew(ByVal _Idx As Integer, ByVal _NewMemo As String, ByVal _MemoData As String, _
                           ByVal _Date1 As Date, ByVal _Date2 As Date)

        Dim _Strc1 As String()

        Try
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn

                    ' The row is matched by ID and メモNo from _Memo(_Idx). メモNo itself is left
                    ' unchanged, even when the start date moves to a day that already has memos
                    ' numbered from 1.
                    _Cmd.CommandText = "Update メモデータ Set メモ = @_memo,データ = @_data,開始日 = @_dt1,終了日 = @_dt2" & _
                                       " Where ID = @_id And メモNo = @_no"

                    _Cmd.Parameters.Add("@_memo", DbType.String).Value = _NewMemo
                    _Cmd.Parameters.Add("@_data", DbType.String).Value = _MemoData
                    _Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _Date1
                    _Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _Date2
                    _Cmd.Parameters.Add("@_id", DbType.Int32).Value = _Memo(_Idx)._MemoID
                    _Cmd.Parameters.Add("@_no", DbType.Int32).Value = _Memo(_Idx)._MemoNo

                    _Cmd.ExecuteNonQuery()
                    _Cn.Dispose()

                    'SQLを出力するなら
                    If _DBVer >= 7 AndAlso _RqOutSQL = True Then
                        ' Twelve pieces, slots 0 to 11, rebuild the update with its values written
                        ' in as literals for the log.
                        ReDim _Strc1(11)
                        _Strc1(0) = "Update メモデータ Set メモ = '"
                        _Strc1(1) = _NewMemo
                        _Strc1(2) = "',データ = '"
                        _Strc1(3) = _MemoData
                        _Strc1(4) = "',開始日 = '"
                        _Strc1(5) = _Date1.ToString("yyyy-MM-dd HH:mm:ss")
                        _Strc1(6) = "',終了日 = '"
                        _Strc1(7) = _Date2.ToString("yyyy-MM-dd HH:mm:ss")
                        _Strc1(8) = "' Where ID = "
                        _Strc1(9) = _Memo(_Idx)._MemoID.ToString()
                        _Strc1(10) = " And メモNo = "
                        _Strc1(11) = _Memo(_Idx)._MemoNo.ToString()
                        _WrtSQLMemo(String.Concat(_Strc1))
                    End If
                End Using
            End Using
            ' Marks the data as changed after a successful update, whether or not the log was
            ' written.
            _Wrt_Dirty()

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：メモの削除
    '　引　数：_Idx     - メモ構造体カウンター
    '　返り値：なし
    '*****************************************************************************
    Public Sub _DelMemo(ByVal _Idx As Integer)

        ' Deletes the memo at index _Idx of _Memo by version, and does nothing when the version or
        ' connection string is unknown. Unlike the text-based overload below, it does not reload
        ' the schedule or month views afterwards.
        Try
            'バージョン不明なら終わる
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            If _DBVer > 5 Then
                _DelMemoNew(_Idx)
            Else
                _DelMemoOld(_Idx)
            End If

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：メモの削除
    '　引　数：_MemoStr - 新メモ
    '　返り値：なし
    '*****************************************************************************
    Public Sub _DelMemo(ByVal _MemoStr As String)

        Dim _Cnt As Integer
        Dim _Idx As Integer = -1

        ' The overload that takes text looks the memo up in _Memo, deletes it through the same
        ' Old/New routines, and then refreshes the views.
        Try
            'バージョン不明なら終わる
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            ' Only an exact text match counts, and the first matching entry in _Memo is taken.
            ' With no match nothing is deleted.
            For _Cnt = 0 To _Memo.Count - 1
                With _Memo(_Cnt)
                    If ._Memo = _MemoStr Then
                        _Idx = _Cnt
                        Exit For
                    End If
                End With
            Next
            If _Idx = -1 Then Exit Sub

            If _DBVer > 5 Then
                _DelMemoNew(_Idx)
            Else
                _DelMemoOld(_Idx)
            End If
            ' The block made from this memo reloaded the day before the memo was removed, so the
            ' memo buttons, the list and the month are read again.
            _ReadScd()
            ' The False argument is passed as it stands; its meaning lies in _ReadMonth.
            _ReadMonth(False)

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：メモの削除（旧）
    '　引　数：_Idx - メモ構造体カウンター
    '　返り値：なし
    '*****************************************************************************
    Public Sub _DelMemoOld(ByVal _Idx As Integer)

        Try
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn

                    ' The ROWID subquery with Limit 1 removes a single row even when several rows
                    ' share the same date and text. No dirty flag is set and no log is written for
                    ' the old layout.
                    _Cmd.CommandText = "Delete From ScheData2 Where ROWID = " & _
                                       "(Select ROWID From ScheData2 Where YMD = @_dt And Remark = @_memo Limit 1)"

                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Memo(_Idx)._StartDt
                    _Cmd.Parameters.Add("@_memo", DbType.String).Value = _Memo(_Idx)._Memo

                    _Cmd.ExecuteNonQuery()
                    _Cn.Dispose()
                End Using
            End Using

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：メモの削除（新）
    '　引　数：_Idx - メモ構造体カウンター
    '　返り値：なし
    '*****************************************************************************
    Public Sub _DelMemoNew(ByVal _Idx As Integer)

        Dim _Strc1 As String()

        Try
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn

                    ' Matches on ID and メモNo, and Limit 1 keeps the delete to one row even if that
                    ' pair occurs more than once.
                    _Cmd.CommandText = "Delete From メモデータ Where ROWID = " & _
                                       "(Select ROWID From メモデータ Where ID = @_id And メモNo = @_no Limit 1)"

                    _Cmd.Parameters.Add("@_id", DbType.Int32).Value = _Memo(_Idx)._MemoID
                    _Cmd.Parameters.Add("@_no", DbType.Int32).Value = _Memo(_Idx)._MemoNo

                    _Cmd.ExecuteNonQuery()
                    _Cn.Dispose()

                    'SQLを出力するなら
                    If _DBVer >= 7 AndAlso _RqOutSQL = True Then
                        ' Five pieces, slots 0 to 4, rebuild the same delete for the log,
                        ' including the subquery with Limit 1.
                        ReDim _Strc1(4)
                        _Strc1(0) = "Delete From メモデータ Where ROWID = " & _
                                    "(Select ROWID From メモデータ Where ID = "
                        _Strc1(1) = _Memo(_Idx)._MemoID.ToString()
                        _Strc1(2) = " And メモNo = "
                        _Strc1(3) = _Memo(_Idx)._MemoNo.ToString()
                        _Strc1(4) = " Limit 1)"
                        _WrtSQLMemo(String.Concat(_Strc1))
                    End If
                End Using
            End Using
            ' Runs after a delete that completed, even if no row matched.
            _Wrt_Dirty()

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：対象日のメモを返す
    '　引　数：なし
    '　返し値：メモ
    '*****************************************************************************
    Public Function _GetMemo() As String

        ' Returns the memos for the selected date _SelDt as one display line. An unknown version
        ' or connection string, or an exception, gives an empty string.
        Try
            'バージョン不明なら終わる
            If _DBVer = 0 OrElse _DBStr = "" Then Return ""

            If _DBVer > 5 Then
                Return _GetMemoNew()
            Else
                Return _GetMemoOld()
            End If

        Catch ex As Exception
            _LogOut(ex)

        End Try

        Return ""

    End Function
    '*****************************************************************************
    '　機　能：対象日のメモを返す（旧）
    '　引　数：なし
    '　返し値：メモ
    '*****************************************************************************
    Public Function _GetMemoOld() As String

        ' This local _Memo is a string that hides the module-level _Memo collection within this
        ' function.
        Dim _Memo As String
        Dim _Str As String

        Try
            _Memo = ""
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn
                    _Cmd.CommandText = "Select * From ScheData2 Where YMD = @_dt Order By RqsDt"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                    Using _DR As SQLite.SQLiteDataReader = _Cmd.ExecuteReader
                        While _DR.Read
                            ' For each row with non-empty text, only the part before the first "|"
                            ' is kept, unless the text starts with "|", in which case it stays
                            ' whole. Each kept part is wrapped in brackets and followed by two
                            ' spaces. For example, the rows "Meeting|room 3" and "Call" build
                            ' "[Meeting]  [Call]  ".
                            _Str = _ChgStr(_DR("Remark"))
                            If _Str <> "" Then
                                If (_Str.StartsWith("|") = False) AndAlso (_Str.Contains("|")) Then
                                    _Str = _Str.Substring(0, _Str.IndexOf("|"))
                                End If
                                _Memo &= "[" & _Str & "]  "
                            End If
                        End While
                    End Using
                    _Cn.Dispose()
                End Using
            End Using
            ' Trim removes the trailing two spaces, so the example above returns "[Meeting]
            ' [Call]". When no rows are found, the result is "".
            Return Trim(_Memo)

        Catch ex As Exception
            _LogOut(ex)

        End Try

        Return ""

    End Function
    '*****************************************************************************
    '　機　能：対象日のメモを返す（新）
    '　引　数：なし
    '　返し値：メモ
    '*****************************************************************************
    Public Function _GetMemoNew() As String

        Dim _Memo As String
        Dim _Str As String

        Try
            _Memo = ""
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn
                    ' A memo appears on every day from its start date to its end date inclusive,
                    ' ordered by start date and then by memo number. The text is split on "|" and
                    ' bracketed in the same way as in _GetMemoOld.
                    _Cmd.CommandText = "Select * From メモデータ Where 開始日 <= @_dt And 終了日 >= @_dt Order By 開始日,メモNo"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                    Using _DR As SQLite.SQLiteDataReader = _Cmd.ExecuteReader
                        While _DR.Read
                            _Str = _ChgStr(_DR("メモ"))
                            If _Str <> "" Then
                                If (_Str.StartsWith("|") = False) AndAlso (_Str.Contains("|")) Then
                                    _Str = _Str.Substring(0, _Str.IndexOf("|"))
                                End If
                                _Memo &= "[" & _Str & "]  "
                            End If
                        End While
                    End Using
                    _Cn.Dispose()
                End Using
            End Using
            Return Trim(_Memo)

        Catch ex As Exception
            _LogOut(ex)

        End Try

        Return ""

    End Function
    '*****************************************************************************
    '　機　能：指定日に登録されているメモの最後のメモNoを返す
    '　引　数：_Date  - 対象日
    '　返し値：最後のメモNo
    '*****************************************************************************
    Public Function _GetLastMemoNo(ByVal _Date As Date) As Integer

        Dim _No As Integer

        ' Gives the highest メモNo among memos whose start date is exactly _Date. Memos that only
        ' cover _Date through their range do not count. The result is 0 for an unknown version,
        ' for version 5 or lower, when no row matches, or on an exception.
        Try
            'バージョン不明なら終わる
            If _DBVer = 0 OrElse _DBStr = "" Then GoTo _ExitHere
            _No = 0

            If _DBVer > 5 Then
                Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                    Using _Cmd As New SQLite.SQLiteCommand
                        _Cn.Open()
                        _Cmd.Connection = _Cn
                        ' The rows are sorted by メモNo in descending order, so the first row read
                        ' carries the largest number.
                        _Cmd.CommandText = "Select * From メモデータ Where 開始日 = @_dt Order By メモNo Desc"
                        _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Date
                        Using _DR As SQLite.SQLiteDataReader = _Cmd.ExecuteReader
                            If _DR.Read Then
                                _No = _ChgInt(_DR("メモNo"))
                                ' Jumping out of the Using blocks still disposes the reader,
                                ' command and connection before the value is returned.
                                GoTo _ExitHere
                            End If
                        End Using
                        _Cn.Dispose()
                    End Using
                End Using
            End If

        Catch ex As Exception
            _LogOut(ex)

        End Try

        ' Reached when no row was read or an exception was logged. In both cases the result is 0,
        ' and _No is also 0 when no row was read.
        Return 0
_ExitHere:
        Return _No

    End Function
    '*****************************************************************************
    '　機　能：指定日に同じメモが登録されているかを返す
    '　引　数：_Memo - 対象メモ
    '　返し値：登録済ならTrue
    '*****************************************************************************
    Public Function _ChkMemo(ByVal _Memo As String) As Boolean

        ' Tells whether the same memo text is already shown on _SelDt. An unknown version, an
        ' unknown connection string or an exception gives False, which lets _AdMemoNew go ahead
        ' with the insert.
        Try
            'バージョン不明なら終わる
            If _DBVer = 0 OrElse _DBStr = "" Then GoTo _ExitHere

            If _DBVer > 5 Then
                Return _ChkMemoNew(_Memo)
            Else
                Return _ChkMemoOld(_Memo)
            End If

        Catch ex As Exception
            _LogOut(ex)

        End Try
_ExitHere:
        Return False

    End Function
    '*****************************************************************************
    '　機　能：指定日に同じメモが登録されているかを返す（旧）
    '　引　数：_MemoStr - 対象メモ
    '　返し値：登録済ならTrue
    '*****************************************************************************
    Public Function _ChkMemoOld(ByVal _MemoStr As String) As Boolean

        Dim _Cnt As Integer

        Try
            _Cnt = 0
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn
                    ' This counts rows with the same YMD and Remark. The Order By has no effect on
                    ' a single count, and ExecuteScalar returns that count, which is converted to
                    ' Integer on assignment.
                    _Cmd.CommandText = "Select Count(*) From ScheData2 Where YMD = @_dt And Remark = @_memo" & _
                                       " Order By RqsDt"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                    _Cmd.Parameters.Add("@_memo", DbType.String).Value = _MemoStr
                    _Cnt = _Cmd.ExecuteScalar
                    _Cn.Dispose()
                End Using
            End Using
            If _Cnt > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            _LogOut(ex)

        End Try
        Return False

    End Function
    '*****************************************************************************
    '　機　能：指定日に同じメモが登録されているかを返す（新）
    '　引　数：_MemoStr - 対象メモ
    '　返し値：登録済ならTrue
    '*****************************************************************************
    Public Function _ChkMemoNew(ByVal _MemoStr As String) As Boolean

        Dim _Cnt As Integer

        Try
            _Cnt = 0
            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn
                    ' Any row whose date range covers _SelDt and whose text matches exactly counts
                    ' as a duplicate, whatever its start date.
                    _Cmd.CommandText = "Select Count(*) From メモデータ Where 開始日 <= @_dt And 終了日 >= @_dt And メモ = @_memo" & _
                                       " Order By 開始日,メモNo"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                    _Cmd.Parameters.Add("@_memo", DbType.String).Value = _MemoStr
                    _Cnt = _Cmd.ExecuteScalar
                    _Cn.Dispose()
                End Using
            End Using
            If _Cnt > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            _LogOut(ex)

        End Try
        Return False

    End Function
    '*****************************************************************************
    '　機　能：SQLを出力する
    '　引　数：_SQL - 出力するSQL
    '　返し値：なし
    '*****************************************************************************
    Public Sub _WrtSQLMemo(ByVal _SQL As String)

        Dim _Str As String

        Try
            ' The log file sits in an SQL folder under _MyPath. If that folder does not exist, the
            ' StreamWriter constructor throws, and the failure is logged instead of being written.
            _Str = _MyPath & "\SQL\SQL_Memo.txt"
            ' Append mode adds each entry at the end of the file and creates the file if it is
            ' missing. The text is encoded with code page 932.
            Using _SW As New IO.StreamWriter(_Str, True, System.Text.Encoding.GetEncoding(932))
                ' Each entry is one line, the current time in brackets followed by the statement,
                ' so "[<time>] Delete From ...".
                _SW.WriteLine("[" & Now.ToString() & "] " & _SQL)
            End Using

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub
    '*****************************************************************************
    '　機　能：ひな形テーブルをチェック
    '　引　数：なし
    '　返し値：なし
    '*****************************************************************************
    Public Sub _ChkTmplt()

        Dim _Item As String

        Try
            'バージョン不明なら終わる
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            ' Starts at -1 so that the first row read moves the counter to 0. After loading,
            ' _TmpltCnt is the index of the last template, and -1 means there are none. _AlwDft
            ' becomes True only if at least one row is read.
            _TmpltCnt = -1
            _Tmplt.Clear()
            _AlwDft = False
            _Form_Tmplt._LB.Items.Clear()
            ' This fixed first entry shifts the list by one, so template i in _Tmplt appears at
            ' list index i + 1. The combo box has no such entry, so template i sits at index i
            ' there.
            _Form_Tmplt._LB.Items.Add("コピーしない")
            _Form_Opt._CbBx_TMst.Items.Clear()

            Using _Cn As New SQLite.SQLiteConnection(_DBStr)
                Using _Cmd As New SQLite.SQLiteCommand
                    _Cn.Open()
                    _Cmd.Connection = _Cn

                    If _DBVer > 5 Then
                        ' New layout: templates are read in テンプレートNo order, and the number is
                        ' stored in _TmpltNo.
                        _Cmd.CommandText = "Select * From テンプレートマスター Order By テンプレートNo"
                        Using _DR As SQLite.SQLiteDataReader = _Cmd.ExecuteReader
                            While _DR.Read
                                With _DR
                                    _TmpltCnt += 1
                                    _AlwDft = True
                                    ' Cleared before each row so that no field is carried over
                                    ' from the previous template.
                                    _WkStrct_Tmplt = Nothing
                                    _WkStrct_Tmplt._TmpltNo = _ChgInt(.Item("テンプレートNo"))
                                    _WkStrct_Tmplt._TmpltDft = _ChgBool(.Item("省略時"))
                                    _WkStrct_Tmplt._TmpltName = _ChgStr(.Item("テンプレート名"))
                                    _Form_Tmplt._LB.Items.Add(_WkStrct_Tmplt._TmpltName)
                                    ' Combo entries are numbered from 1 with three digits, so the
                                    ' first template named "Work" becomes "001 Work".
                                    _Item = (_TmpltCnt + 1).ToString("000") & " " & _WkStrct_Tmplt._TmpltName
                                    _Form_Opt._CbBx_TMst.Items.Add(_Item)
                                    _Tmplt.Add(_WkStrct_Tmplt)
                                End With
                            End While
                        End Using
                    Else
                        _Cmd.CommandText = "Select * From Template Order By TemplateID"
                        Using _DR As SQLite.SQLiteDataReader = _Cmd.ExecuteReader
                            While _DR.Read
                                With _DR
                                    _TmpltCnt += 1
                                    _AlwDft = True
                                    _WkStrct_Tmplt = Nothing
                                    ' Old layout: TemplateID is stored without conversion in
                                    ' _TmpltDt, and _TmpltNo is left at its default.
                                    _WkStrct_Tmplt._TmpltDt = .Item("TemplateID")
                                    _WkStrct_Tmplt._TmpltDft = _ChgBool(.Item("TemplateDefault"))
                                    _WkStrct_Tmplt._TmpltName = _ChgStr(.Item("TemplateName"))
                                    _Form_Tmplt._LB.Items.Add(_WkStrct_Tmplt._TmpltName)
                                    _Item = (_TmpltCnt + 1).ToString("000") & " " & _WkStrct_Tmplt._TmpltName
                                    _Form_Opt._CbBx_TMst.Items.Add(_Item)
                                    _Tmplt.Add(_WkStrct_Tmplt)
                                End With
                            End While
                        End Using
                    End If
                    _Cn.Dispose()
                End Using
            End Using
            ' Runs only after _Tmplt and both lists have been refilled. If an exception occurs
            ' before this point, it is skipped, and the lists may be left partly filled.
            _Make_TempltSub()

        Catch ex As Exception
            _LogOut(ex)

        End Try

    End Sub

End Module
