' Moves three kinds of data between the SQLite database at _DBStr and the program: special days,
' shown as editable text in the options form and held in two aligned lists; fixed-time tasks, held
' in _TaskList; and default memo lines. The read methods fill lists and form text boxes from their
' tables. The write methods rebuild a table by first deleting every row and then inserting one row
' per text line or list entry, each insert on its own connection. Each method returns without work
' when _DBVer is below 7 or _DBStr is empty, and passes any exception to _LogOut instead of
' throwing, so a failure midway leaves whatever was read or written up to that point. Dates travel
' as MMdd integers with the text form MM/dd, and task day lists travel as comma-separated numbers.
Option Strict Off
Option Explicit On
Imports System.Data.SQLite


Partial Module Module1

    'スペシャルDayの読み込み
    Public Sub _Read_SpecialD()
        Try

            ' The method returns before clearing anything, so with a schema version below 7 or no
            ' connection string the lists and text box keep their previous contents.
            If _DBVer < 7 OrElse _DBStr = "" Then
                Exit Sub
            End If

            Dim _wkDt As Integer
            Dim _wkName, _wkRead As String
            ' _SpecialDayStatusList is emptied together with the other two lists, but this method
            ' does not refill it.
            _SpecialDayList.Clear()
            _SpecialDayStatusList.Clear()
            _SpecialDayNameList.Clear()
            _Form_Opt._TB_SplD.Clear()

            Using _Db As New SQLiteConnection(_DBStr)
                Using _Db_Comm As New SQLiteCommand

                    _Db.Open()
                    _Db_Comm.Connection = _Db
                    ' Rows arrive in date order, so the text box shows special days sorted by MMdd
                    ' even if they were typed in another order.
                    _Db_Comm.CommandText = "Select * From 記念日マスター Order By 日付"

                    Using _dr As SQLiteDataReader = _Db_Comm.ExecuteReader()
                        While _dr.Read()
                            With _dr
                                _wkDt = _ChgInt(.Item("日付"))
                                _wkName = _ChgStr(.Item("名称"))
                                _wkRead = _ChgStr(.Item("読み"))
                            End With

                            If _wkRead <> "" Then
                                ' The "00/00" numeric format pads to four digits and keeps the
                                ' slash as a literal, so 1225 becomes "12/25" and 101 becomes
                                ' "01/01". _Write_SpecialD parses this same form back, with the
                                ' reading after a "|".
                                _Form_Opt._TB_SplD.Text &= _wkDt.ToString("00/00") & " " & _wkName & "|" & _wkRead & vbCrLf
                            Else
                                _Form_Opt._TB_SplD.Text &= _wkDt.ToString("00/00") & " " & _wkName & vbCrLf
                            End If

                            ' A row is skipped only when its date is already somewhere in
                            ' _SpecialDayList and its name is already somewhere in
                            ' _SpecialDayNameList. Both lists are always added to together, so
                            ' entry n of each comes from the same row.
                            If _SpecialDayList.Contains(_wkDt) = False OrElse _SpecialDayNameList.Contains(_wkName) = False Then
                                _SpecialDayList.Add(_wkDt)
                                _SpecialDayNameList.Add(_wkName)
                            End If
                        End While
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' Errors are logged and not rethrown, so a caller sees a failed read the same way as a
            ' short or empty table.
            _LogOut(ex)
        End Try
    End Sub

    'SpecialDayの書き出し
    Public Sub _Write_SpecialD()
        Try

            If _DBVer < 7 OrElse _DBStr = "" Then
                Exit Sub
            End If

            Using _Db As New SQLiteConnection(_DBStr)
                Using _Db_Comm As New SQLiteCommand

                    _Db.Open()
                    _Db_Comm.Connection = _Db
                    ' All rows are removed before any insert, in a separate connection. An error
                    ' on a later line therefore leaves the table holding only the lines inserted
                    ' before it.
                    _Db_Comm.CommandText = "Delete From 記念日マスター"
                    _Db_Comm.ExecuteNonQuery()
                    _Db.Dispose()
                End Using
            End Using

            ' Because the delete has already run, a blank text box leaves the table empty.
            If Trim(_Form_Opt._TB_SplD.Text) = "" Then
                Exit Sub
            End If

            Dim _itm As String
            Dim _wkDt As Integer
            Dim _split_ns = New Char() {"|"c}
            Dim _wk_ns() As String
            Dim _wkDtTxt(), _wkMD() As String
            Dim _wkName, _wkRead As String

            '一行づつ読み込み
            For Each _itm In _Form_Opt._TB_SplD.Lines
                If Trim(_itm) <> "" Then
                    ' The date runs up to the first space (or full-width space or tab) as
                    ' "MM/dd" or "M/d", e.g. "12/25" or "1/1", and becomes the MMdd integer
                    ' 1225 or 101.
                    _wkDtTxt = _itm.TrimStart().Split(New Char() {" "c, "　"c, ControlChars.Tab}, 2)
                    ' A date part without "/" leaves _wkMD(1) out of range, and a non-numeric part
                    ' makes CInt throw. Either case ends the whole loop through the Catch, so that
                    ' line and every line after it are not saved.
                    _wkMD = _wkDtTxt(0).Split("/"c)
                    _wkDt = CInt(_wkMD(0)) * 100 + CInt(_wkMD(1))
                    ' The name is the text after the first space, or "" when there is none.
                    _wkName = If(_wkDtTxt.Length > 1, _wkDtTxt(1), "")
                    If _wkName.Contains("|") = True Then
                        ' Only the first two pieces are used: "name|read|x" stores "name" and
                        ' "read" and drops the rest, and a trailing "|" gives an empty reading.
                        _wk_ns = _wkName.Split(_split_ns)
                        _wkName = _wk_ns(0)
                        _wkRead = _wk_ns(1)
                    Else
                        _wkRead = ""
                    End If

                    ' Each line opens its own connection. Parameters carry the values, so names
                    ' and readings are never placed in the SQL text.
                    Using _Db As New SQLiteConnection(_DBStr)
                        Using _Db_Comm As New SQLiteCommand

                            _Db.Open()
                            _Db_Comm.Connection = _Db
                            _Db_Comm.CommandText = "Insert Into 記念日マスター (日付,名称,読み) Values(@_dt,@_name,@_read)"
                            _Db_Comm.Parameters.Clear()
                            _Db_Comm.Parameters.Add("@_dt", DbType.Int32).Value = _wkDt
                            _Db_Comm.Parameters.Add("@_name", DbType.String).Value = _wkName
                            _Db_Comm.Parameters.Add("@_read", DbType.String).Value = _wkRead

                            _Db_Comm.ExecuteNonQuery()
                            _Db.Dispose()
                        End Using
                    End Using
                End If
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '決まった時間仕掛りの読み込み
    Public Sub _Read_Task()
        Try

            If _DBVer < 7 OrElse _DBStr = "" Then
                Exit Sub
            End If

            Dim i, j, f, g As Integer
            Dim txt2 As String
            Dim _txt(0) As String
            Dim _wkSp As Char() = {","c}
            Dim _now, _wkDt As Date

            ' _TaskList is emptied before the query. If a row fails, the list holds only the rows
            ' read before the error, and _Make_TaskLB is not called.
            _TaskList.Clear()

            Using _Db As New SQLiteConnection(_DBStr)
                Using _Db_Comm As New SQLiteCommand

                    _Db.Open()
                    _Db_Comm.Connection = _Db
                    ' Ordering by time, then action, then task number sets the order of _TaskList.
                    ' It also decides which shutdown row sets _ShutDownMode last.
                    _Db_Comm.CommandText = "Select * From 固定タスク Order By 時間,動作,タスクNo"

                    Using _DR As SQLiteDataReader = _Db_Comm.ExecuteReader()
                        While _DR.Read()
                            With _DR
                                ' _WkTaskStrct is a module-level field used as the row buffer. It
                                ' is given a new _TaskStrct for every row before being added to
                                ' the list.
                                _WkTaskStrct = New _TaskStrct
                                _WkTaskStrct._Enb1stWeekDay = False
                                _WkTaskStrct._Name = _ChgStr(.Item("タスク名"))
                                _WkTaskStrct._ST = _ChgInt(.Item("時間"))
                                _WkTaskStrct._Act = _ChgInt(.Item("動作"))
                                _WkTaskStrct._ActData = _ChgStr(.Item("動作データ"))
                                ' These flag columns are assigned straight from the reader, unlike
                                ' the columns above, which pass through _ChgInt and _ChgStr.
                                _WkTaskStrct._EnbHoliDay = .Item("休日")
                                _WkTaskStrct._EnbWeekDay = .Item("平日")
                                _WkTaskStrct._EnbLastDay = .Item("月末")
                                _WkTaskStrct._EnbDoW = .Item("曜日")
                                _WkTaskStrct._EnbDays = .Item("日付")
                                _WkTaskStrct._Enable = .Item("有効")
                            End With

                            _now = Now
                            ' _ST \ 100 drops the seconds of HHmmss, so 083000 gives 830. If the
                            ' list is loaded at 09:15 (915), that task is marked done; a task in
                            ' the current minute or later is not.
                            If _WkTaskStrct._ST \ 100 < CInt(_now.ToString("HHmm")) Then
                                _WkTaskStrct._Done = True
                            Else
                                _WkTaskStrct._Done = False
                            End If

                            '曜日データ
                            _WkTaskStrct._DoW = New List(Of Integer)
                            ' Only this list is trimmed. Each comma-separated piece is converted
                            ' to Integer when checked and added (Option Strict Off), duplicates
                            ' are skipped, and "1,3,3" gives {1, 3}. A non-numeric piece throws
                            ' and ends loading through the Catch.
                            txt2 = Trim(_ChgStr(_DR("曜日データ")))
                            If txt2 <> "" Then
                                _txt = txt2.Split(_wkSp)
                                For j = 0 To _txt.Length - 1
                                    If _WkTaskStrct._DoW.Contains(_txt(j)) = False Then
                                        _WkTaskStrct._DoW.Add(_txt(j))
                                    End If
                                Next
                            End If

                            '１週間の何番目データが無ければ、１週目の平日にする
                            If _WkTaskStrct._EnbWeekDay = True AndAlso _WkTaskStrct._EnbDoW = True Then
                                ' When both the weekday and day-of-week rules are on but no days
                                ' are listed, _Enb1stWeekDay is set so the empty day list still
                                ' has a meaning.
                                If _WkTaskStrct._DoW.Count = 0 Then
                                    _WkTaskStrct._Enb1stWeekDay = True
                                End If
                            End If

                            '第○週データ
                            _WkTaskStrct._DoW_WeekNum = New List(Of Integer)
                            ' This uses the same parsing as the day-of-week data above, but
                            ' without the Trim.
                            txt2 = _ChgStr(_DR("週次データ"))
                            If txt2 <> "" Then
                                _txt = txt2.Split(_wkSp)
                                For j = 0 To _txt.Length - 1
                                    If _WkTaskStrct._DoW_WeekNum.Contains(_txt(j)) = False Then
                                        _WkTaskStrct._DoW_WeekNum.Add(_txt(j))
                                    End If
                                Next
                            End If

                            '日付データ
                            _WkTaskStrct._Days = New List(Of Integer)
                            txt2 = _ChgStr(_DR("日付データ"))
                            If txt2 <> "" Then
                                _txt = txt2.Split(_wkSp)
                                For j = 0 To _txt.Length - 1
                                    If _WkTaskStrct._Days.Contains(_txt(j)) = False Then
                                        _WkTaskStrct._Days.Add(_txt(j))
                                    End If
                                Next
                            End If

                            'シャットダウンの場合
                            If _WkTaskStrct._Act = 4 OrElse _WkTaskStrct._Act = 5 OrElse _WkTaskStrct._Act = 7 OrElse _WkTaskStrct._Act = 8 Then
                                ' Actions 4, 5, 7 and 8 map to modes 1, 2, 4 and 5. This runs
                                ' whether or not the task is enabled. Each later shutdown row
                                ' overwrites the earlier one, so under the time ordering the
                                ' latest-time shutdown task decides _ShutDownMode and _WarnTime.
                                _ShutDownMode = _WkTaskStrct._Act - 3

                                ' _ST holds HHmmss, as the settings screen stores it.
                                _wkDt = _IntTimeL2Dt(_WkTaskStrct._ST)
                                ' The warning is five minutes before the task, e.g. 220000 gives
                                ' _WarnTime 215500. A time such as 000300 wraps to 235800.
                                _wkDt = _wkDt.AddMinutes(-5)
                                ' The string "HHmmss" is converted to Integer on assignment under
                                ' Option Strict Off.
                                _WarnTime = _wkDt.ToString("HHmmss")
                            End If

                            _TaskList.Add(_WkTaskStrct)

                        End While
                    End Using
                End Using
            End Using

            ' This runs once, after all rows are in _TaskList. It is skipped when an exception
            ' ends the loop.
            _Make_TaskLB()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '決まった時間仕掛りの書き込み
    Public Sub _Write_Task()
        Try

            If _DBVer < 7 OrElse _DBStr = "" Then
                Exit Sub
            End If

            Using _Db As New SQLiteConnection(_DBStr)
                Using _Db_Comm As New SQLiteCommand

                    _Db.Open()
                    _Db_Comm.Connection = _Db
                    ' Every row is deleted before the inserts. The table is then rebuilt only from
                    ' _TaskList, so rows added to the database since the last _Read_Task are
                    ' dropped.
                    _Db_Comm.CommandText = "Delete From 固定タスク"
                    _Db_Comm.ExecuteNonQuery()
                    _Db.Dispose()
                End Using
            End Using

            ' An empty _TaskList leaves the table empty.
            If _TaskList.Count = 0 Then
                Exit Sub
            End If

            Dim _txt As String
            Dim j, h, f, g, i As Integer
            For i = 0 To _TaskList.Count - 1
                _WkTaskStrct = _TaskList(i)

                Using _Db As New SQLiteConnection(_DBStr)
                    Using _Db_Comm As New SQLiteCommand

                        _Db.Open()
                        _Db_Comm.Connection = _Db
                        _Db_Comm.CommandText = "Insert Into 固定タスク (タスクNo,タスク名,時間,動作,動作データ,休日,平日,月末,曜日,曜日データ,週次データ,日付,日付データ,有効) Values(@_no,@_name,@_time,@_act,@_actdata,@_holi,@_wkd,@_last,@_dow,@_dowdata,@_wknmdata,@_day,@_daydata,@_enb)"
                        _Db_Comm.Parameters.Clear()
                        ' タスクNo is rewritten from the list position, starting at 0, so numbers
                        ' stay compact after every save. Because reads order by time and action
                        ' first, this number only breaks ties.
                        _Db_Comm.Parameters.Add("@_no", DbType.Int32).Value = i
                        _Db_Comm.Parameters.Add("@_name", DbType.String).Value = _WkTaskStrct._Name
                        _Db_Comm.Parameters.Add("@_time", DbType.Int32).Value = _WkTaskStrct._ST
                        _Db_Comm.Parameters.Add("@_act", DbType.Int32).Value = _WkTaskStrct._Act
                        _Db_Comm.Parameters.Add("@_actdata", DbType.String).Value = _WkTaskStrct._ActData
                        _Db_Comm.Parameters.Add("@_holi", DbType.Boolean).Value = _WkTaskStrct._EnbHoliDay
                        _Db_Comm.Parameters.Add("@_wkd", DbType.Boolean).Value = _WkTaskStrct._EnbWeekDay
                        _Db_Comm.Parameters.Add("@_last", DbType.Boolean).Value = _WkTaskStrct._EnbLastDay
                        _Db_Comm.Parameters.Add("@_dow", DbType.Boolean).Value = _WkTaskStrct._EnbDoW
                        _Db_Comm.Parameters.Add("@_day", DbType.Boolean).Value = _WkTaskStrct._EnbDays
                        _Db_Comm.Parameters.Add("@_enb", DbType.Boolean).Value = _WkTaskStrct._Enable

                        '曜日データ
                        _txt = ""
                        ' Each list is joined with commas and the last comma is cut off, so {1, 3,
                        ' 5} becomes "1,3,5". A list that is Nothing or empty is stored as "",
                        ' which _Read_Task skips when parsing.
                        If _WkTaskStrct._DoW IsNot Nothing AndAlso _WkTaskStrct._DoW.Count > 0 Then
                            For j = 0 To _WkTaskStrct._DoW.Count - 1
                                _txt &= _WkTaskStrct._DoW(j).ToString & ","
                            Next
                            _txt = _txt.Substring(0, _txt.Length - 1)
                        End If
                        _Db_Comm.Parameters.Add("@_dowdata", DbType.String).Value = _txt

                        '第○週データ
                        _txt = ""
                        If _WkTaskStrct._DoW_WeekNum IsNot Nothing AndAlso _WkTaskStrct._DoW_WeekNum.Count > 0 Then
                            For h = 0 To _WkTaskStrct._DoW_WeekNum.Count - 1
                                _txt &= _WkTaskStrct._DoW_WeekNum(h).ToString & ","
                            Next
                            _txt = _txt.Substring(0, _txt.Length - 1)
                        End If
                        _Db_Comm.Parameters.Add("@_wknmdata", DbType.String).Value = _txt

                        '日付データ
                        _txt = ""
                        If _WkTaskStrct._Days IsNot Nothing AndAlso _WkTaskStrct._Days.Count > 0 Then
                            For g = 0 To _WkTaskStrct._Days.Count - 1
                                _txt &= _WkTaskStrct._Days(g).ToString & ","
                            Next
                            _txt = _txt.Substring(0, _txt.Length - 1)
                        End If
                        _Db_Comm.Parameters.Add("@_daydata", DbType.String).Value = _txt

                        ' Each task is inserted on its own connection. An error stops the loop,
                        ' leaving earlier tasks saved and later ones missing from the table.
                        _Db_Comm.ExecuteNonQuery()
                        _Db.Dispose()
                    End Using
                End Using
            Next


        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '決まった時間仕掛りの追加（テキストファイルから追加）
    Public Sub _Add_Task_ByTxt()
        Try

            If _DBVer < 7 OrElse _DBStr = "" Then
                Exit Sub
            End If

            Dim _FinalTaskNo As Integer
            Dim _wkI As Integer

            '最終タスクNo.を取得する
            Using _Db As New SQLiteConnection(_DBStr)
                Using _Db_Comm As New SQLiteCommand

                    _Db.Open()
                    _Db_Comm.Connection = _Db
                    ' Only the row with the highest タスクNo is read. With an empty table nothing is
                    ' read and _FinalTaskNo stays 0, so the first added task gets number 1.
                    _Db_Comm.CommandText = "Select * From 固定タスク Order by タスクNo Desc Limit 1"

                    Using _dr As SQLiteDataReader = _Db_Comm.ExecuteReader()
                        While _dr.Read()
                            With _dr
                                _FinalTaskNo = _ChgInt(.Item("タスクNo"))
                            End With
                        End While
                    End Using
                    _Db.Dispose()
                End Using
            End Using

            ' Rows are added to the database only, and _TaskList is not touched. They appear in
            ' the list after _Read_Task, and a _Write_Task before that would delete them along
            ' with every other row.
            For Each _ShutDwnItem As _ShtDwnItemStrc In _ShtDwnItems
                With _ShutDwnItem
                    _wkI += 1

                    Using _Db As New SQLiteConnection(_DBStr)
                        Using _Db_Comm As New SQLiteCommand

                            _Db.Open()
                            _Db_Comm.Connection = _Db
                            _Db_Comm.CommandText = "Insert Into 固定タスク (タスクNo,タスク名,時間,動作,動作データ,休日,平日,月末,曜日,曜日データ,週次データ,日付,日付データ,有効) Values(@_no,@_name,@_time,@_act,@_actdata,@_holi,@_nholi,@_last,@_dow,@_dowdata,@_wknmdata,@_day,@_daydata,@_enb)"
                            _Db_Comm.Parameters.Clear()
                            ' _wkI counts from 1, so new numbers follow the current highest: with
                            ' a highest of 6 and three items, the tasks get 7, 8 and 9.
                            _Db_Comm.Parameters.Add("@_no", DbType.Int32).Value = _FinalTaskNo + _wkI
                            _Db_Comm.Parameters.Add("@_name", DbType.String).Value = "シャットダウン"
                            ' Hour and minute are combined as H*100+M, so 22:30 is stored as 2230.
                            _Db_Comm.Parameters.Add("@_time", DbType.Int32).Value = _ShutDwnItem._ShtDwnTimeH * 100 + _ShutDwnItem._ShtDwnTimeM

                            ' Types 1 to 4 map to the shutdown actions 4, 5, 7 and 8 that
                            ' _Read_Task recognizes. Any other type adds no @_act parameter.
                            Select Case _ShutDwnItem._DwnType
                                Case 1
                                    _Db_Comm.Parameters.Add("@_act", DbType.Int32).Value = 4
                                Case 2
                                    _Db_Comm.Parameters.Add("@_act", DbType.Int32).Value = 5
                                Case 3
                                    _Db_Comm.Parameters.Add("@_act", DbType.Int32).Value = 7
                                Case 4
                                    _Db_Comm.Parameters.Add("@_act", DbType.Int32).Value = 8
                            End Select
                            _Db_Comm.Parameters.Add("@_actdata", DbType.String).Value = ""
                            _Db_Comm.Parameters.Add("@_holi", DbType.Boolean).Value = False
                            _Db_Comm.Parameters.Add("@_nholi", DbType.Boolean).Value = False
                            _Db_Comm.Parameters.Add("@_last", DbType.Boolean).Value = False
                            _Db_Comm.Parameters.Add("@_dow", DbType.Boolean).Value = _ShutDwnItem._Yobi
                            _Db_Comm.Parameters.Add("@_day", DbType.Boolean).Value = False
                            ' Added tasks start disabled. The holiday, weekday, month-end and date
                            ' rules are off, and only the day-of-week flag is taken from _Yobi.
                            _Db_Comm.Parameters.Add("@_enb", DbType.Boolean).Value = False

                            '曜日データ
                            _WkStr = ""
                            ' _WkStr is a module-level field. Each set flag appends its day number
                            ' in order, so _Y1 and _Y3 give "1,3".
                            If ._Y1 = True Then
                                _WkStr &= "1,"
                            End If
                            If ._Y2 = True Then
                                _WkStr &= "2,"
                            End If
                            If ._Y3 = True Then
                                _WkStr &= "3,"
                            End If
                            If ._Y4 = True Then
                                _WkStr &= "4,"
                            End If
                            If ._Y5 = True Then
                                _WkStr &= "5,"
                            End If
                            If ._Y6 = True Then
                                _WkStr &= "6,"
                            End If
                            If ._Y7 = True Then
                                _WkStr &= "7,"
                            End If
                            ' The EndsWith check avoids calling Substring on an empty string when
                            ' no day flag is set, in which case "" is stored.
                            If _WkStr.EndsWith(",") = True Then
                                _WkStr = _WkStr.Substring(0, _WkStr.Length - 1)
                            End If
                            _Db_Comm.Parameters.Add("@_dowdata", DbType.String).Value = _WkStr

                            '第○週データ
                            _Db_Comm.Parameters.Add("@_wknmdata", DbType.String).Value = ""

                            '日付データ
                            _Db_Comm.Parameters.Add("@_daydata", DbType.String).Value = ""

                            _Db_Comm.ExecuteNonQuery()
                            _Db.Dispose()
                        End Using
                    End Using

                End With

            Next

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub


    'デフォルトメモの読み込み
    Public Sub _Read_DftMemo()
        Try

            If _DBVer < 7 OrElse _DBStr = "" Then
                Exit Sub
            End If

            ' The box is cleared before the query, so a read error leaves only the memos read up
            ' to that point.
            _Form_Opt._TB_DftMemo.Clear()

            Using _Db As New SQLiteConnection(_DBStr)
                Using _Db_Comm As New SQLiteCommand

                    _Db.Open()
                    _Db_Comm.Connection = _Db
                    _Db_Comm.CommandText = "Select * From デフォルトメモ Order By ID"

                    Using _dr As SQLiteDataReader = _Db_Comm.ExecuteReader()
                        While _dr.Read()
                            With _dr
                                ' Each memo becomes one line ending in CRLF, so the text ends with
                                ' a line break after the last memo.
                                _Form_Opt._TB_DftMemo.Text &= _ChgStr(.Item("メモ")) & vbCrLf
                            End With
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub


End Module
