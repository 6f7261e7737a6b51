' Copies schedule blocks from a source day to a target day in the SQLite database, along with
' photo files kept in per-day folders, and also provides a day-wide delete and an exact-slot
' count. _PasteScd is the entry point: it checks that a database is configured, calls _PasteScdOld
' or _PasteScdNew depending on whether _DBVer is above 5, copies photos, then re-reads the
' schedule and month views and resets the UI mode. Both paste routines read source rows into the
' module-level _WkDS/_WkDA and insert each copy through its own short-lived connection, with no
' surrounding transaction. From schema version 7, when _RqOutSQL is set, _DelAllScdNew and
' _PasteScdNew also write each change as literal SQL text through _WrtSQLScd or _WrtSQLMemo. Every
' routine catches its own exceptions and passes them to _LogOut instead of raising them to the
' caller.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports OzPB
Imports OzTNLV
Imports OzDirTV
Imports OzCalendar
Imports OzUD
Imports OzSPI
Imports Ozdgv

Imports System.Data.SQLite
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Module Module1

#Region "グローバル変数"
    'Constant定義

    'Global変数定義
#End Region

    '------------------------------------------------------------
    '予定の全削除(New)
    '  In  :_Date=日付
    '------------------------------------------------------------
    Public Sub _DelAllScdNew(ByVal _Date As Date)
        ' Deletes every 予定データ row whose start falls on _Date and every メモデータ row whose date range
        ' covers _Date. Both deletes sit in one Try, so if the first one throws, the memo delete,
        ' the SQL text and _Wrt_Dirty are all skipped.
        Try
            Using _Conn1 = New SQLiteConnection(_DBStr)
                Using _Cmd1 = New SQLiteCommand
                    _Conn1.Open()
                    _Cmd1.Connection = _Conn1
                    ' Date(開始日時) drops the time part before the comparison, so a block that starts
                    ' at any hour of that day matches the yyyy-MM-dd string bound below.
                    _Cmd1.CommandText = "Delete From 予定データ Where Date(開始日時) = @_dt"
                    _Cmd1.Parameters.Add("@_dt", DbType.String).Value = _Date.ToString("yyyy-MM-dd")
                    _Cmd1.ExecuteNonQuery()
                    _Conn1.Dispose()
                    ' The SQL text is recorded only after ExecuteNonQuery returns, so it is
                    ' written only for a delete that actually ran.
                    If _DBVer >= 7 AndAlso _RqOutSQL Then
                        _WrtSQLScd("Delete From 予定データ Where Date(開始日時) = '" & _
                                    _Date.ToString("yyyy-MM-dd") & "'")
                    End If
                End Using
            End Using

            Using _Conn2 = New SQLiteConnection(_DBStr)
                Using _Cmd2 = New SQLiteCommand
                    _Conn2.Open()
                    _Cmd2.Connection = _Conn2
                    ' A memo spanning several days is removed whole, not trimmed, whenever _Date
                    ' lies between 開始日 and 終了日 inclusive.
                    _Cmd2.CommandText = "Delete From メモデータ Where 開始日 <= @_dt And 終了日 >= @_dt"
                    _Cmd2.Parameters.Add("@_dt", DbType.Date).Value = _Date
                    _Cmd2.ExecuteNonQuery()
                    _Conn2.Dispose()
                    ' The recorded text inlines _Date with a time part as yyyy-MM-dd HH:mm:ss,
                    ' while the executed command binds it as a DbType.Date parameter.
                    If _DBVer >= 7 AndAlso _RqOutSQL Then
                        _WrtSQLMemo("Delete From メモデータ Where 開始日 <= '" & _
                                    _Date.ToString("yyyy-MM-dd HH:mm:ss") & "' And 終了日 >= '" & _
                                    _Date.ToString("yyyy-MM-dd HH:mm:ss") & "'")
                    End If
                End Using
            End Using

            ' Reached only when both deletes have completed without an exception.
            _Wrt_Dirty()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '予定貼付け
    '  In  :_Rqs=要求(0:中断、1:上書き、2:追加)
    '      :_SrcTime=元の時刻
    '      :_SrcDt=元の日付
    '      :_Tgt=貼付け先
    '------------------------------------------------------------
    Public Sub _PasteScd(ByVal _Rqs As Integer, _
                         ByVal _SrcDt As Date, _
                         ByVal _SrcTime As Integer, _
                         ByVal _Tgt As Date)
        ' _Rqs 0 makes both paste routines return at once. _Rqs 2 copies every source row. Any
        ' other value copies only the rows whose start matches _SrcTime. The photo copy and the
        ' view refresh below run for every _Rqs value.
        Try
            ' When no database version or connection string is set, or the source date is
            ' _NullDate, nothing runs: no paste, no photo copy and no refresh.
            If (_DBVer = 0) OrElse _DBStr = "" Then Return
            If _SrcDt = _NullDate Then Return

            ' Versions above 5 use the 予定データ/メモデータ tables. Version 5 and below use the ScheData
            ' family of tables.
            If _DBVer > 5 Then
                _PasteScdNew(_Rqs, _SrcDt, _SrcTime, _Tgt)
            Else
                _PasteScdOld(_Rqs, _SrcDt, _SrcTime, _Tgt)
            End If
            ' Photos are kept in one folder per day, named yyMMdd, under _MyPath\Photos. Copies go
            ' to the folder for _SelDt, which is created if it is missing. If the source folder
            ' does not exist, this whole step is skipped.
            Dim _dir1 As String = _MyPath & "\Photos\" & _SrcDt.ToString("yyMMdd")
            If Directory.Exists(_dir1) Then
                Dim _dir2 As String = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
                If Not Directory.Exists(_dir2) Then Directory.CreateDirectory(_dir2)
                ' In whole-day mode every file is copied. Otherwise only files whose names start
                ' with the four-digit time are copied: for _SrcTime 930 the prefix is "0930", so
                ' 0930_a.jpg is copied and 1000_b.jpg is not.
                For Each _file1 As String In Directory.GetFiles(_dir1)
                    ' _SrcTime is the block's HHmm, the same four digits that begin its photos' names.
                    If _Rqs = 2 OrElse _
                       Path.GetFileName(_file1).StartsWith(_SrcTime.ToString("0000")) Then
                        ' The True argument overwrites any file of the same name already in the
                        ' destination folder.
                        File.Copy(_file1, _dir2 & "\" & Path.GetFileName(_file1), True)
                    End If
                Next
            End If
            ' The views are re-read only after the database and files have been updated. An
            ' exception in any earlier step skips this refresh and the completion message.
            _ReadScd()
            _ReadMonth(False)
            _ModeReset()
            _Form_Base._Sts.Text = "データ貼付け終了"
            _Form_Base.Refresh()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '予定貼付け(V5まで)
    '  In  :_Rqs=要求(0:中断、1:上書き、2:追加)
    '      :_SrcTime=元の時刻
    '      :_SrcDt=元の日付
    '      :_Tgt=貼付け先
    '------------------------------------------------------------
    Public Sub _PasteScdOld(ByVal _Rqs As Integer, _
                            ByVal _SrcDt As Date, _
                            ByVal _SrcTime As Integer, _
                            ByVal _Tgt As Date)
        ' Pastes for the V5 schema. Source rows are selected by YMD, and every copy is inserted
        ' with _SelDt as its YMD.
        Try
            If _Rqs = 0 Then Return
            ' In whole-day mode, _DelAllScd is called for _SelDt before any source row is read or
            ' inserted.
            If _Rqs = 2 Then _DelAllScd(_SelDt)
            _Form_Base._Sts.Text = "データ貼付け中"
            ' Refresh forces the status text to repaint before the blocking database work begins.
            _Form_Base.Refresh()
            Dim k As Integer

            Using _Conn1 = New SQLiteConnection(_DBStr)
                Using _Cmd1 = New SQLiteCommand
                    _Conn1.Open()
                    _Cmd1.Connection = _Conn1
                    _Cmd1.CommandText = "Select * From ScheData Where YMD = @_dt Order By Time1"
                    _Cmd1.Parameters.Add("@_dt", DbType.Date).Value = _SrcDt
                    ' _WkDS and _WkDA are module-level and are replaced by each of the three reads
                    ' in this routine, so each loop must finish with Tables(0) before the next
                    ' Fill reassigns it.
                    _WkDS = New DataSet("ScheData")
                    _WkDA = New SQLiteDataAdapter
                    _WkDA.SelectCommand = _Cmd1
                    _WkDA.Fill(_WkDS, "ScheData")
                    _Conn1.Dispose()
                End Using
            End Using
            Dim _row As DataRow
            ' An empty source day skips the loop and inserts nothing. The integer comparison
            ' copies every row whose Time1 equals _SrcTime, not just the first one.
            For k = 0 To _WkDS.Tables(0).Rows.Count - 1
                _row = _WkDS.Tables(0).Rows(k)
                If _Rqs = 2 OrElse (_ChgInt(_row.Item("Time1")) = _SrcTime) Then
                    ' Each insert opens its own connection. A failure partway leaves the rows
                    ' already inserted in place, and the remaining rows are skipped through the
                    ' Catch.
                    Using _Conn = New SQLiteConnection(_DBStr)
                        Using _Cmd = New SQLiteCommand
                            _Conn.Open()
                            _Cmd.Connection = _Conn
                            _Cmd.CommandText = "Insert Into ScheData (YMD,Time1,Time2,Itemcd,BeginScd,EndScd,Remark) " & _
                                               "Values(@_dt,@_tm1,@_tm2,@_item,@_bgn,@_end,@_cmnt)"
                            _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                            _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _ChgInt(_row.Item("Time1"))
                            _Cmd.Parameters.Add("@_tm2", DbType.Int32).Value = _ChgInt(_row.Item("Time2"))
                            _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _ChgInt(_row.Item("ItemCd"))
                            _Cmd.Parameters.Add("@_bgn", DbType.Int32).Value = _ChgInt(_row.Item("BeginScd"))
                            _Cmd.Parameters.Add("@_end", DbType.Int32).Value = _ChgInt(_row.Item("EndScd"))
                            _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _ChgStr(_row.Item("Remark"))
                            _Cmd.ExecuteNonQuery()
                            _Conn.Dispose()
                        End Using
                    End Using
                End If
                _row = Nothing
            Next

            ' ScheData2 rows are copied only in whole-day mode. YMD becomes _SelDt, while RqsDt is
            ' copied unchanged.
            If _Rqs = 2 Then
                Using _Conn3 = New SQLiteConnection(_DBStr)
                    Using _Cmd3 = New SQLiteCommand
                        _Conn3.Open()
                        _Cmd3.Connection = _Conn3
                        _Cmd3.CommandText = "Select * From ScheData2 Where YMD = @_dt Order By RqsDt"
                        _Cmd3.Parameters.Add("@_dt", DbType.Date).Value = _SrcDt
                        _WkDS = New DataSet("ScheData2")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = _Cmd3
                        _WkDA.Fill(_WkDS, "ScheData2")
                        _Conn3.Dispose()
                    End Using
                End Using
                Dim _row2 As DataRow
                For i = 0 To _WkDS.Tables(0).Rows.Count - 1
                    _row2 = _WkDS.Tables(0).Rows(i)
                    Using _Conn2 = New SQLiteConnection(_DBStr)
                        Using _Cmd2 = New SQLiteCommand
                            _Conn2.Open()
                            _Cmd2.Connection = _Conn2
                            _Cmd2.CommandText = "Insert Into ScheData2 (YMD,Remark,RqsDt) Values(@_dt,@_memo,@_dt2)"
                            _Cmd2.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                            _Cmd2.Parameters.Add("@_memo", DbType.String).Value = _ChgStr(_row2.Item("Remark"))
                            _Cmd2.Parameters.Add("@_dt2", DbType.DateTime).Value = CDate(_row2.Item("RqsDt"))
                            _Cmd2.ExecuteNonQuery()
                            _Conn2.Dispose()
                        End Using
                    End Using
                    _row2 = Nothing
                Next
            End If
            ' SpecialAction rows are read in both modes and filtered by the same Time1 rule as the
            ' ScheData rows, so they follow the same selection.
            Using _Conn4 = New SQLiteConnection(_DBStr)
                Using _Cmd4 = New SQLiteCommand
                    _Conn4.Open()
                    _Cmd4.Connection = _Conn4
                    _Cmd4.CommandText = "Select * From SpecialAction Where YMD = @_dt Order By Time1"
                    _Cmd4.Parameters.Add("@_dt", DbType.Date).Value = _SrcDt
                    _WkDS = New DataSet("SpecialAction")
                    _WkDA = New SQLiteDataAdapter
                    _WkDA.SelectCommand = _Cmd4
                    _WkDA.Fill(_WkDS, "SpecialAction")
                    _Conn4.Dispose()
                End Using
            End Using
            Dim _row3 As DataRow
            For j = 0 To _WkDS.Tables(0).Rows.Count - 1
                _row3 = _WkDS.Tables(0).Rows(j)
                If _Rqs = 2 OrElse _ChgInt(_row3.Item("Time1")) = _SrcTime Then
                    Using _Conn5 = New SQLiteConnection(_DBStr)
                        Using _Cmd5 = New SQLiteCommand
                            _Conn5.Open()
                            _Cmd5.Connection = _Conn5
                            _Cmd5.CommandText = "Insert Into SpecialAction (YMD,Time1,Begin_End,ActData) " & _
                                                "Values(@_dt,@_tm1,@_b_e,@_data)"
                            _Cmd5.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                            _Cmd5.Parameters.Add("@_tm1", DbType.Int32).Value = _ChgInt(_row3.Item("Time1"))
                            _Cmd5.Parameters.Add("@_b_e", DbType.Int32).Value = _ChgInt(_row3.Item("Begin_End"))
                            _Cmd5.Parameters.Add("@_data", DbType.String).Value = _ChgStr(_row3.Item("ActData"))
                            _Cmd5.ExecuteNonQuery()
                            _Conn5.Dispose()
                        End Using
                    End Using
                End If
                _row3 = Nothing
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '予定貼付け(New)
    '  In  :_Rqs=要求(0:中断、1:上書き、2:追加)
    '      :_SrcTime=元の時刻
    '      :_SrcDt=元の日付
    '      :_Tgt=貼付け先
    '------------------------------------------------------------
    Public Sub _PasteScdNew(ByVal _Rqs As Integer, _
                            ByVal _SrcDt As Date, _
                            ByVal _SrcTime As Integer, _
                            ByVal _Tgt As Date)
        ' Pastes for the newer schema. It selects the source day's 予定データ rows, moves each chosen
        ' row onto _Tgt and inserts it, then in whole-day mode copies the memos that cover the
        ' source day.
        Try
            If _Rqs = 0 Then Return
            ' In whole-day mode, _DelAllScd is called for _SelDt before anything is copied.
            If _Rqs = 2 Then _DelAllScd(_SelDt)
            _Form_Base._Sts.Text = "データ貼付け中"
            _Form_Base.Refresh()

            Using _Conn1 = New SQLiteConnection(_DBStr)
                Using _Cmd1 = New SQLiteCommand
                    _Conn1.Open()
                    _Cmd1.Connection = _Conn1
                    ' The query computes 開始日 as Date(開始日時) and filters on that alias, which SQLite
                    ' allows in WHERE. The day string is matched regardless of the stored time of
                    ' day.
                    _Cmd1.CommandText = "Select *,Date(開始日時) As 開始日 From 予定データ Where " & _
                                        "開始日 = @_dt Order By 開始日時"
                    _Cmd1.Parameters.Add("@_dt", DbType.String).Value = _SrcDt.ToString("yyyy-MM-dd")
                    _WkDS = New DataSet("ScheData")
                    _WkDA = New SQLiteDataAdapter
                    _WkDA.SelectCommand = _Cmd1
                    _WkDA.Fill(_WkDS, "ScheData")
                    _Conn1.Dispose()
                End Using
            End Using
            ' _SrcTime is multiplied by 100 before _IntTimeL2Dt, so 930 becomes 93000. The
            ' resulting value is later compared for exact equality with each row's 開始日時.
            Dim _SrcBgn As Date = _IntTimeL2Dt(_SrcDt, _SrcTime * 100)
            Dim _row As DataRow
            For i = 0 To _WkDS.Tables(0).Rows.Count - 1
                _row = _WkDS.Tables(0).Rows(i)
                ' In single-block mode, only rows whose 開始日時 equals _SrcBgn exactly are copied.
                ' Whole-day mode takes every row selected above.
                If _Rqs = 2 OrElse CDate(_row("開始日時")) = _SrcBgn Then
                    Using _Conn = New SQLiteConnection(_DBStr)
                        Using _Cmd = New SQLiteCommand
                            _Conn.Open()
                            _Cmd.Connection = _Conn
                            ' The アイテム補助データ column is written only from version 7. The command
                            ' text chosen here and the conditional @_sub parameter below must stay
                            ' in step.
                            If _DBVer >= 7 Then
                                _Cmd.CommandText = "Insert Into 予定データ " & _
                                                   "(開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ," & _
                                                   "予告時間,終了時動作,終了時動作データ,コメント,アイテム補助データ) " & _
                                                   "Values(@_dttm1,@_dttm2,@_item,@_bgn,@_bgndata," & _
                                                   "@_ntc,@_end,@_enddata,@_cmnt,@_sub)"
                            Else
                                _Cmd.CommandText = "Insert Into 予定データ " & _
                                                   "(開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ," & _
                                                   "予告時間,終了時動作,終了時動作データ,コメント) " & _
                                                   "Values(@_dttm1,@_dttm2,@_item,@_bgn,@_bgndata," & _
                                                   "@_ntc,@_end,@_enddata,@_cmnt)"
                            End If

                            ' The start and end are each turned into their integer time form by
                            ' _Dt2IntTimeL and rebuilt by _IntTimeL2Dt with _Tgt as the date
                            ' argument. The copy keeps the source row's time values, placed
                            ' against the target date.
                            Dim _Bgn As Date = _IntTimeL2Dt(_Tgt, _Dt2IntTimeL(CDate(_row("開始日時"))))
                            _Cmd.Parameters.Add("@_dttm1", DbType.DateTime).Value = _Bgn
                            Dim _End As Date = _IntTimeL2Dt(_Tgt, _Dt2IntTimeL(CDate(_row("終了日時"))))
                            _Cmd.Parameters.Add("@_dttm2", DbType.DateTime).Value = _End
                            _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _ChgInt(_row("アイテムNo"))
                            _Cmd.Parameters.Add("@_bgn", DbType.Int32).Value = _ChgInt(_row("開始時動作"))
                            _Cmd.Parameters.Add("@_bgndata", DbType.String).Value = _ChgStr(_row("開始時動作データ"))
                            _Cmd.Parameters.Add("@_ntc", DbType.Int32).Value = _ChgInt(_row("予告時間"))
                            _Cmd.Parameters.Add("@_end", DbType.Int32).Value = _ChgInt(_row("終了時動作"))
                            _Cmd.Parameters.Add("@_enddata", DbType.String).Value = _ChgStr(_row("終了時動作データ"))
                            _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _ChgStr(_row("コメント"))
                            ' @_sub is added only under the same version test that put its
                            ' placeholder into the command text.
                            If _DBVer >= 7 Then
                                _Cmd.Parameters.Add("@_sub", DbType.String).Value = _ChgStr(_row("アイテム補助データ"))
                            End If
                            _Cmd.ExecuteNonQuery()
                            _Conn.Dispose()
                            If _DBVer >= 7 AndAlso _RqOutSQL Then
                                ' The sync text is recorded after ExecuteNonQuery, so it is
                                ' written only when the insert succeeds. Single quotes in text
                                ' values are doubled so each value stays one SQL literal.
                                ' Dates and numbers are inlined as formatted text.
                                _WrtSQLScd("Insert Into 予定データ " & _
                                           "(開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ," & _
                                           "予告時間,終了時動作,終了時動作データ,コメント,アイテム補助データ) " & _
                                           "Values('" & _
                                           _Bgn.ToString("yyyy-MM-dd HH:mm:ss") & "','" & _
                                           _End.ToString("yyyy-MM-dd HH:mm:ss") & "'," & _
                                           _ChgInt(_row("アイテムNo")).ToString & "," & _
                                           _ChgInt(_row("開始時動作")).ToString & ",'" & _
                                           Replace(_ChgStr(_row("開始時動作データ")), "'", "''") & "'," & _
                                           _ChgInt(_row("予告時間")).ToString & "," & _
                                           _ChgInt(_row("終了時動作")).ToString & ",'" & _
                                           Replace(_ChgStr(_row("終了時動作データ")), "'", "''") & "','" & _
                                           Replace(_ChgStr(_row("コメント")), "'", "''") & "','" & _
                                           Replace(_ChgStr(_row("アイテム補助データ")), "'", "''") & "')")
                            End If
                        End Using
                    End Using
                End If
                _row = Nothing
            Next

            ' Memos are copied only in whole-day mode. Every memo whose range covers the source
            ' date is selected, ordered by 開始日 and then メモNo.
            If _Rqs = 2 Then
                Using _Conn4 = New SQLiteConnection(_DBStr)
                    Using _Cmd4 = New SQLiteCommand
                        _Conn4.Open()
                        _Cmd4.Connection = _Conn4
                        _Cmd4.CommandText = "Select * From メモデータ Where 開始日 <= @_dt And 終了日 >= @_dt Order By 開始日,メモNo"
                        _Cmd4.Parameters.Add("@_dt", DbType.Date).Value = _SrcDt
                        ' The DataSet and table names are only labels. The loop below reads
                        ' Tables(0), which holds the result of this Fill.
                        _WkDS = New DataSet("ScheData2")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = _Cmd4
                        _WkDA.Fill(_WkDS, "ScheData2")
                        _Conn4.Dispose()
                    End Using
                End Using
                Dim _row2 As DataRow
                For i = 0 To _WkDS.Tables(0).Rows.Count - 1
                    _row2 = _WkDS.Tables(0).Rows(i)

                    Using _Conn5 = New SQLiteConnection(_DBStr)
                        Using _Cmd5 = New SQLiteCommand
                            _Conn5.Open()
                            _Cmd5.Connection = _Conn5
                            _Cmd5.CommandText = "Insert Into メモデータ (開始日,終了日,メモNo,メモ,データ) " & _
                                               "Values(@_dt1,@_dt2,@_no,@_memo,@_data)"
                            ' 開始日 and 終了日 are both set to _Tgt, so a memo spanning several source
                            ' days is pasted as a one-day memo on the target. メモNo, メモ and データ are
                            ' copied as they are.
                            _Cmd5.Parameters.Add("@_dt1", DbType.Date).Value = _Tgt
                            _Cmd5.Parameters.Add("@_dt2", DbType.Date).Value = _Tgt
                            _Cmd5.Parameters.Add("@_no", DbType.Int32).Value = _ChgInt(_row2.Item("メモNo"))
                            _Cmd5.Parameters.Add("@_memo", DbType.String).Value = _ChgStr(_row2.Item("メモ"))
                            _Cmd5.Parameters.Add("@_data", DbType.String).Value = _ChgStr(_row2.Item("データ"))
                            _Cmd5.ExecuteNonQuery()
                            _Conn5.Dispose()
                            ' As with the schedule text above, this is written only after the
                            ' insert succeeds. Quotes are doubled, and _Tgt is inlined with a time
                            ' part.
                            If _DBVer >= 7 AndAlso _RqOutSQL Then
                                _WrtSQLMemo("Insert Into メモデータ (開始日,終了日,メモNo,メモ,データ) " & _
                                            "Values('" & _
                                            _Tgt.ToString("yyyy-MM-dd HH:mm:ss") & "','" & _
                                            _Tgt.ToString("yyyy-MM-dd HH:mm:ss") & "'," & _
                                            _ChgInt(_row2.Item("メモNo")).ToString & ",'" & _
                                            Replace(_ChgStr(_row2.Item("メモ")), "'", "''") & "','" & _
                                            Replace(_ChgStr(_row2.Item("データ")), "'", "''") & "')")
                            End If
                        End Using
                    End Using

                    _row2 = Nothing
                Next

            End If
            ' Reached only when every read and insert above completed without an exception.
            _Wrt_Dirty()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '予定ありチェック
    '  In  :_Date=日付
    '      :_Time1=開始時刻
    '      :_Time2=終了時刻
    '  Out :0=なし
    '------------------------------------------------------------
    Public Function _ChkScdOld(ByVal _Date As Date, _
                               ByVal _Time1 As Integer, _
                               ByVal _Time2 As Integer) As Integer
        ' Returns the number of ScheData rows whose date, Time1 and Time2 all match exactly, so a
        ' block that overlaps with different times is not counted. It also returns 0 when no
        ' database is configured or the query throws, so a zero can mean either an empty slot or
        ' an error.
        Try
            Dim i As Integer
            If _DBVer = 0 OrElse _DBStr = "" Then Return 0

            i = 0
            Using _Conn = New SQLiteConnection(_DBStr)
                Using _Cmd = New SQLiteCommand
                    _Conn.Open()
                    _Cmd.Connection = _Conn
                    _Cmd.CommandText = "Select Count(*) From ScheData Where YMD=@_dt And Time1=@_tm1 And Time2=@_tm2"
                    _Cmd.Parameters.Add("@_dt", DbType.Date).Value = _Date
                    _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                    _Cmd.Parameters.Add("@_tm2", DbType.Int32).Value = _Time2
                    ' Count(*) comes back from ExecuteScalar as a 64-bit value, and CInt narrows
                    ' it to Integer.
                    i = CInt(_Cmd.ExecuteScalar)
                    _Conn.Dispose()
                End Using
            End Using

            Return i

        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return 0
    End Function


End Module
