' Copies the day before the selected date (_SelDt) onto the selected date, imports schedules and
' memos from CSV files, replays SQL statements from a text file, and writes exceptions to a log.
' Every routine reads the shared _DBVer and _DBStr first, and returns at once when there is no
' usable database. _DBVer then picks the table layout: above 5 uses 予定データ and メモデータ, otherwise
' ScheData and ScheData2. Each public routine sends any exception to _LogOut. After its work, each
' routine except _LogOut shows a status on _Form_Base and reloads the views through _ReadScd,
' _Graf and _ReadMonth(False).
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Data.SQLite

Partial Module Module1

    ''' <summary>
    ''' Reads the previous day's schedule rows and inserts copies dated _SelDt, then does the same
    ''' for memos, then for SpecialAction rows (version 5 only), then for photos. _WkDS is reused
    ''' for each read, so each copy loop must finish before the next read replaces the dataset.
    ''' Every inserted row opens its own connection. If an exception is raised partway, rows already
    ''' inserted stay in the database, and the status and view refresh at the end are skipped.
    ''' </summary>
    Public Sub _CopyPrv()
        Dim _PrvDt As Date
        Dim _dt1 As Date
        Dim _dt2 As Date
        Dim cnSq1 As SQLiteConnection
        Dim cmSq1 As SQLiteCommand
        Dim cnSq2 As SQLiteConnection
        Dim cmSq2 As SQLiteCommand
        Dim cnSq3 As SQLiteConnection
        Dim cmSq3 As SQLiteCommand
        Dim cnSq4 As SQLiteConnection
        Dim cmSq4 As SQLiteCommand
        Try
            ' Version 0 or an empty connection string means no database is set, so nothing is
            ' copied.
            If _DBVer = 0 OrElse _DBStr = "" Then
                Exit Sub
            End If
            _Form_Base._Sts.Text = "前日データコピー開始"
            _Form_Base.Refresh()
            _PrvDt = _SelDt.AddDays(-1)
            '予定データ読込み
            cnSq1 = New SQLiteConnection(_DBStr)
            Using cnSq1
                cmSq1 = New SQLiteCommand()
                Using cmSq1
                    cnSq1.Open()
                    cmSq1.Connection = cnSq1
                    ' In the newer layout, the start date is derived with SQLite's Date(), which
                    ' returns yyyy-MM-dd text, so the previous day is formatted the same way for
                    ' the text comparison.
                    If _DBVer > 5 Then
                        cmSq1.CommandText = "Select *,Date(開始日時) As 開始日 From 予定データ Where 開始日 = '" _
                            & _PrvDt.ToString("yyyy-MM-dd") _
                            & "' Order By 開始日時"
                        _WkDS = New DataSet("予定データ")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = cmSq1
                        _WkDA.Fill(_WkDS, "予定データ")
                    Else
                        ' In the older layout the day is stored in its own YMD column, so a bound
                        ' Date parameter is enough.
                        cmSq1.CommandText = "Select * From ScheData Where YMD = @_dt Order By Time1"
                        cmSq1.Parameters.Add("@_dt", DbType.Date).Value = _PrvDt
                        _WkDS = New DataSet("ScheData")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = cmSq1
                        _WkDA.Fill(_WkDS, "ScheData")
                    End If
                    cnSq1.Dispose()
                End Using
            End Using
            ' Runs once per row read above; an empty result inserts nothing and moves straight on
            ' to the memos.
            For ii As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                With _WkDS.Tables(0).Rows(ii)
                    cnSq2 = New SQLiteConnection(_DBStr)
                    Using cnSq2
                        cmSq2 = New SQLiteCommand()
                        Using cmSq2
                            cnSq2.Open()
                            cmSq2.Connection = cnSq2
                            If _DBVer > 5 Then
                                ' Only version 7 has the アイテム補助データ column, so it gets the longer
                                ' column list; versions 6 and 7 otherwise share the same
                                ' parameters.
                                If _DBVer = 7 Then
                                    cmSq2.CommandText = _
                                      "Insert Into 予定データ " _
                                    & "(開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ" _
                                    & ",予告時間,終了時動作,終了時動作データ,コメント" _
                                    & ",アイテム補助データ) " _
                                    & "Values(@_dttm1,@_dttm2,@_item,@_bgn,@_bgndata" _
                                    & ",@_ntc,@_end,@_enddata,@_cmnt" _
                                    & ",@_sub)"
                                Else
                                    cmSq2.CommandText = _
                                      "Insert Into 予定データ " _
                                    & "(開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ" _
                                    & ",予告時間,終了時動作,終了時動作データ,コメント) " _
                                    & "Values(@_dttm1,@_dttm2,@_item,@_bgn,@_bgndata" _
                                    & ",@_ntc,@_end,@_enddata,@_cmnt)"
                                End If
                                ' Keeps the time of day from the source row and places it on
                                ' _SelDt: the value goes through _Dt2IntTimeL and is rebuilt with
                                ' _IntTimeL2Dt, so a row that started at 14:30 is inserted at
                                ' 14:30 on the selected day.
                                _dt1 = _IntTimeL2Dt(_SelDt, _Dt2IntTimeL(CDate(.Item("開始日時"))))
                                cmSq2.Parameters.Add("@_dttm1", DbType.DateTime).Value = _dt1
                                _dt2 = _IntTimeL2Dt(_SelDt, _Dt2IntTimeL(CDate(.Item("終了日時"))))
                                cmSq2.Parameters.Add("@_dttm2", DbType.DateTime).Value = _dt2
                                ' Source values pass through _ChgInt and _ChgStr before binding,
                                ' rather than being cast directly.
                                cmSq2.Parameters.Add("@_item", DbType.Int32).Value _
                                    = _ChgInt(.Item("アイテムNo"))
                                cmSq2.Parameters.Add("@_bgn", DbType.Int32).Value _
                                    = _ChgInt(.Item("開始時動作"))
                                cmSq2.Parameters.Add("@_bgndata", DbType.String).Value _
                                    = _ChgStr(.Item("開始時動作データ"))
                                cmSq2.Parameters.Add("@_ntc", DbType.Int32).Value _
                                    = _ChgInt(.Item("予告時間"))
                                cmSq2.Parameters.Add("@_end", DbType.Int32).Value _
                                    = _ChgInt(.Item("終了時動作"))
                                cmSq2.Parameters.Add("@_enddata", DbType.String).Value _
                                    = _ChgStr(.Item("終了時動作データ"))
                                cmSq2.Parameters.Add("@_cmnt", DbType.String).Value _
                                    = _ChgStr(.Item("コメント"))
                                ' For version 7 the extra column is always filled with an empty
                                ' string. When _RqOutSQL is set, a literal SQL text of the same
                                ' insert is also handed to _WrtSQLScd. In that text, single quotes
                                ' inside text values are doubled so they stay within the quoted
                                ' literals, and dates are written as yyyy-MM-dd HH:mm:ss.
                                If _DBVer >= 7 Then
                                    cmSq2.Parameters.Add("@_sub", DbType.String).Value = ""
                                    If _RqOutSQL Then
                                        _WrtSQLScd("Insert Into 予定データ " _
                                            & "(開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ" _
                                            & ",予告時間,終了時動作,終了時動作データ,コメント) " _
                                            & "Values('" _
                                            & _dt1.ToString("yyyy-MM-dd HH:mm:ss") & "','" _
                                            & _dt2.ToString("yyyy-MM-dd HH:mm:ss") & "'," _
                                            & _ChgInt(.Item("アイテムNo")).ToString & "," _
                                            & _ChgInt(.Item("開始時動作")).ToString & ",'" _
                                            & Replace(_ChgStr(.Item("開始時動作データ")), "'", "''") & "'," _
                                            & _ChgInt(.Item("予告時間")).ToString & "," _
                                            & _ChgInt(.Item("終了時動作")).ToString & ",'" _
                                            & Replace(_ChgStr(.Item("終了時動作データ")), "'", "''") _
                                            & "','" & Replace(_ChgStr(.Item("コメント")), "'", "''") & "')")
                                    End If
                                End If
                            Else
                                ' The older layout stores times as the integers Time1 and Time2,
                                ' so only YMD is changed to _SelDt and the times are copied
                                ' unchanged.
                                cmSq2.CommandText = _
                                  "Insert Into ScheData " _
                                & "(YMD,Time1,Time2,Itemcd" _
                                & ",BeginScd,EndScd,Remark) " _
                                & "Values(@_dt,@_tm1,@_tm2,@_item" _
                                & ",@_bgn,@_end,@_cmnt)"
                                cmSq2.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                                cmSq2.Parameters.Add("@_tm1", DbType.Int32).Value _
                                    = _ChgInt(.Item("Time1"))
                                cmSq2.Parameters.Add("@_tm2", DbType.Int32).Value _
                                    = _ChgInt(.Item("Time2"))
                                cmSq2.Parameters.Add("@_item", DbType.Int32).Value _
                                    = _ChgInt(.Item("ItemCd"))
                                cmSq2.Parameters.Add("@_bgn", DbType.Int32).Value _
                                    = _ChgInt(.Item("BeginScd"))
                                cmSq2.Parameters.Add("@_end", DbType.Int32).Value _
                                    = _ChgInt(.Item("EndScd"))
                                cmSq2.Parameters.Add("@_cmnt", DbType.String).Value _
                                    = _ChgStr(.Item("Remark"))
                            End If
                            cmSq2.ExecuteNonQuery()
                            cnSq2.Dispose()
                        End Using
                    End Using
                End With
            Next
            'メモデータ読込み
            cnSq3 = New SQLiteConnection(_DBStr)
            Using cnSq3
                cmSq3 = New SQLiteCommand()
                Using cmSq3
                    cnSq3.Open()
                    cmSq3.Connection = cnSq3
                    ' Selects every memo whose 開始日 to 終了日 range covers the previous day, not only
                    ' memos that start on it.
                    If _DBVer > 5 Then
                        cmSq3.CommandText = "Select * From メモデータ " _
                            & "Where 開始日 <= @_dt And 終了日 >= @_dt" _
                            & " Order By 開始日,メモNo"
                        cmSq3.Parameters.Add("@_dt", DbType.Date) _
                            .Value = _PrvDt
                        _WkDS = New DataSet("メモデータ")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = cmSq3
                        _WkDA.Fill(_WkDS, "メモデータ")
                    Else
                        cmSq3.CommandText = "Select * From ScheData2 Where YMD=@_dt Order By RqsDt"
                        cmSq3.Parameters.Add("@_dt", DbType.Date) _
                            .Value = _PrvDt
                        _WkDS = New DataSet("ScheData2")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = cmSq3
                        _WkDA.Fill(_WkDS, "ScheData2")
                    End If
                    cnSq3.Dispose()
                End Using
            End Using
            For ii As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                With _WkDS.Tables(0).Rows(ii)
                    cnSq4 = New SQLiteConnection(_DBStr)
                    Using cnSq4
                        cmSq4 = New SQLiteCommand()
                        Using cmSq4
                            cnSq4.Open()
                            cmSq4.Connection = cnSq4
                            If _DBVer > 5 Then
                                cmSq4.CommandText = "Insert Into メモデータ " _
                                    & "(開始日,終了日,メモNo,メモ,データ) " _
                                    & "Values(@_dt1,@_dt2,@_no,@_memo,@_data)"
                                ' Both the start and the end date of the copy are set to _SelDt,
                                ' so a memo that spanned several days is copied as a one-day memo
                                ' on the selected date.
                                cmSq4.Parameters.Add("@_dt1", DbType.Date).Value _
                                    = _SelDt
                                cmSq4.Parameters.Add("@_dt2", DbType.Date).Value _
                                    = _SelDt
                                cmSq4.Parameters.Add("@_no", DbType.Int32).Value _
                                    = _ChgStr(.Item("メモNo"))
                                cmSq4.Parameters.Add("@_memo", DbType.String).Value _
                                    = _ChgStr(.Item("メモ"))
                                cmSq4.Parameters.Add("@_data", DbType.String).Value _
                                    = _ChgStr(.Item("データ"))
                                ' As with the schedule rows, a literal SQL text of the insert goes
                                ' to _WrtSQLMemo when _RqOutSQL is set, with quotes doubled in the
                                ' text fields.
                                If _RqOutSQL Then
                                    _WrtSQLMemo("Insert Into メモデータ " _
                                        & "(開始日,終了日" _
                                        & ",メモNo,メモ,データ) " _
                                        & "Values('" _
                                        & _SelDt.ToString("yyyy-MM-dd HH:mm:ss") & "','" _
                                        & _SelDt.ToString("yyyy-MM-dd HH:mm:ss") & "'," _
                                        & _ChgInt(.Item("メモNo")).ToString & "," _
                                        & "'" & Replace(_ChgStr(.Item("メモ")), "'", "''") & "'," _
                                        & "'" & Replace(_ChgStr(.Item("データ")), "'", "''") & "')")
                                End If
                            Else
                                ' The older memo table keeps its RqsDt value from the source row;
                                ' only YMD moves to _SelDt.
                                cmSq4.CommandText = "Insert Into ScheData2 " _
                                    & "(YMD,Remark,RqsDt) " _
                                    & "Values(@_dt,@_rmk,@_dt2)"
                                cmSq4.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                                cmSq4.Parameters.Add("@_rmk", DbType.String).Value _
                                    = _ChgStr(.Item("Remark"))
                                cmSq4.Parameters.Add("@_dt2", DbType.Date).Value _
                                    = CDate(.Item("RqsDt"))
                            End If
                            cmSq4.ExecuteNonQuery()
                            cnSq4.Dispose()
                        End Using
                    End Using
                End With
            Next
            '特別動作読込み
            If _DBVer = 5 Then
                cnSq1 = New SQLiteConnection(_DBStr)
                Using cnSq1
                    cmSq1 = New SQLiteCommand()
                    Using cmSq1
                        cnSq1.Open()
                        cmSq1.Connection = cnSq1
                        cmSq1.CommandText = "Select * From SpecialAction Where YMD = @_dt Order By Time1"
                        cmSq1.Parameters.Add("@_dt", DbType.Date).Value = _
                            DateAdd(DateInterval.Day, -1, _SelDt)
                        _WkDS = New DataSet("SpecialAction")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = cmSq1
                        _WkDA.Fill(_WkDS, "SpecialAction")
                        cnSq1.Dispose()
                    End Using
                End Using
                For ii As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                    With _WkDS.Tables(0).Rows(ii)
                        cnSq2 = New SQLiteConnection(_DBStr)
                        Using cnSq2
                            cmSq2 = New SQLiteCommand()
                            Using cmSq2
                                cnSq2.Open()
                                cmSq2.Connection = cnSq2
                                cmSq2.CommandText = _
                                      "Insert Into SpecialAction" _
                                    & " (YMD,Time1,Begin_End,ActData)" _
                                    & " Values(@_dt,@_tm1,@_b_e,@_data)"

                                cmSq2.Parameters.Add("@_dt", DbType.Date).Value = _SelDt
                                cmSq2.Parameters.Add("@_tm1", DbType.Int32).Value = _
                                    _ChgInt(.Item("Time1"))
                                cmSq2.Parameters.Add("@_b_e", DbType.Int32).Value = _
                                    _ChgInt(.Item("Begin_End"))
                                cmSq2.Parameters.Add("@_data", DbType.String).Value = _
                                    _ChgStr(.Item("ActData"))
                                cmSq2.ExecuteNonQuery()
                                cnSq2.Dispose()
                            End Using
                        End Using
                    End With
                Next
            End If
            '写真コピー
            Dim _PrvDir As String = _MyPath & "\Photos\" & _PrvDt.ToString("yyMMdd")
            If Directory.Exists(_PrvDir) Then
                Dim _TgtDir As String = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
                If Not Directory.Exists(_TgtDir) Then
                    Directory.CreateDirectory(_TgtDir)
                End If
                Dim _Files() As String
                ' Only the files directly in the folder are copied, not subfolders. Overwrite is
                ' true, so a file of the same name already in the target folder is replaced.
                _Files = Directory.GetFiles(_PrvDir)
                For Each _Foto As String In _Files
                    File.Copy(_Foto, _TgtDir & "\" & Path.GetFileName(_Foto), True)
                Next
            End If
            ' The _Wrt_Dirty call happens only for the newer layouts, after all inserts and the
            ' photo copy.
            If _DBVer > 5 Then
                _Wrt_Dirty()
            End If
            _Form_Base._Sts.Text = "前日データコピー終了"
            _Form_Base.Refresh()
            _ReadScd()
            _Graf()
            _ReadMonth(False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a Shift_JIS CSV file and adds one schedule per data line through _AdScd. A line is
    ''' read as date, start, end, item number and comment. Lines whose first field starts with ";"
    ''' or is not a date are skipped, so comment and header lines are ignored. Cancelling the
    ''' dialog, or choosing a file that does not exist, does nothing.
    ''' </summary>
    Public Sub _CSVImp()
        Dim _FlNm As String
        Dim _CSVData As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim _LData() As String
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then
                Exit Sub
            End If
            _Form_Base._OFD.FileName = "data.csv"
            If _Form_Base._OFD.ShowDialog = DialogResult.OK Then
                _FlNm = _Form_Base._OFD.FileName
                If File.Exists(_FlNm) Then
                    _Form_Base._Sts.Text = "CSV取込み開始"
                    _Form_Base.Refresh()
                    ' The inner Try/Finally disposes the parser even when a line fails. The
                    ' exception still reaches the outer Catch, which ends the import; lines
                    ' already handled have already been passed to _AdScd.
                    _CSVData = New Microsoft.VisualBasic.FileIO.TextFieldParser(_FlNm, Encoding.GetEncoding("Shift_JIS"))
                    Try
                        _CSVData.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                        _CSVData.SetDelimiters(",")
                        Do While Not _CSVData.EndOfData
                            _LData = _CSVData.ReadFields
                            If Not Trim(_LData(0)).StartsWith(";") AndAlso IsDate(_LData(0)) Then
                                ' Short lines are padded to five fields so the comment slot
                                ' exists. Only that fifth slot is given an empty string here.
                                If _LData.Length < 5 Then
                                    ReDim Preserve _LData(4)
                                    _LData(4) = ""
                                End If
                                ' Colons are removed so the times can be read as integers.
                                _LData(1) = _LData(1).Replace(":", "")
                                _LData(2) = _LData(2).Replace(":", "")
                                ' An empty item number defaults to 1, and an empty comment
                                ' defaults to "from CSV".
                                If _LData(3) = "" Then _LData(3) = "1"
                                If _LData(4) = "" Then _LData(4) = "from CSV"
                                ' Times are scaled by 100 before _IntTimeL2Dt. For example, "9:05"
                                ' becomes 905 and is passed as 90500, and "10:00" becomes 1000 and
                                ' is passed as 100000, both placed on the line's date.
                                _AdScd(_IntTimeL2Dt(CDate(_LData(0)), CInt(_LData(1)) * 100) _
                                    , _IntTimeL2Dt(CDate(_LData(0)), CInt(_LData(2)) * 100) _
                                    , CInt(_LData(3)), 0, 0, "", "", _LData(4), 0, "")
                            End If
                        Loop
                    Finally
                        If _CSVData IsNot Nothing Then
                            _CSVData.Dispose()
                        End If
                    End Try
                    _Form_Base._Sts.Text = "CSV取込み終了"
                    _Form_Base.Refresh()
                    _ReadScd()
                    _Graf()
                    _ReadMonth(False)
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a Shift_JIS CSV file of memos and adds one memo per line through _AdMemo. The first
    ''' field is the date and the second is the memo text; lines whose first field starts with ";"
    ''' or is not a date, and lines with no text, are skipped.
    ''' </summary>
    Public Sub _CSVImp2()
        Dim _FlNm As String
        Dim _CSVData As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim _LData() As String
        Dim _CurDt As Date
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then
                Exit Sub
            End If
            ' _SelDt is saved here because the loop changes it for each line; it is put back once
            ' the loop has finished.
            _CurDt = _SelDt
            _Form_Base._OFD.FileName = "data2.csv"
            If _Form_Base._OFD.ShowDialog = DialogResult.OK Then
                _FlNm = _Form_Base._OFD.FileName
                If File.Exists(_FlNm) Then
                    _Form_Base._Sts.Text = "CSV(ﾒﾓ)取込み開始"
                    _Form_Base.Refresh()
                    _CSVData = New Microsoft.VisualBasic.FileIO.TextFieldParser(_FlNm, Encoding.GetEncoding("Shift_JIS"))
                    Try
                        _CSVData.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                        _CSVData.SetDelimiters(",")
                        Do While Not _CSVData.EndOfData
                            _LData = _CSVData.ReadFields
                            If Not Trim(_LData(0)).StartsWith(";") AndAlso IsDate(_LData(0)) Then
                                _LData(0) = _LData(0).Replace(":", "")
                                ' The memo is added only when a second field exists and is not
                                ' empty, so a line holding only a date is ignored.
                                If _LData.Length > 1 AndAlso Not _LData(1) = "" Then
                                    ' _SelDt is set to the line's date before _AdMemo runs, and
                                    ' the same date is passed as both start and end, which makes
                                    ' each memo a one-day memo on that date.
                                    _SelDt = CDate(_LData(0))
                                    _AdMemo(_LData(1), "", _SelDt, _SelDt)
                                End If
                            End If
                        Loop
                    Finally
                        If _CSVData IsNot Nothing Then
                            _CSVData.Dispose()
                        End If
                    End Try
                    _Form_Base._Sts.Text = "CSV(ﾒﾓ)取込み終了"
                    _Form_Base.Refresh()
                    _SelDt = _CurDt
                    _ReadScd()
                    _Graf()
                    _ReadMonth(False)
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs SQL lines from a text file and then rewrites that file, so each line is marked as done
    ''' and is not run again on a later import. It needs version 7 or later. The dialog opens in the
    ''' SQL folder under _MyPath and is filtered to SQL*.txt. The file is read and written with code
    ''' page 932.
    ''' </summary>
    Public Sub _SQLImp()
        Dim _FlNm As String
        Dim _Ln As String
        Dim _LnAnsi As String
        Dim _OutSQL As List(Of String)
        Dim _Cnt As Integer
        Try
            If _DBVer < 7 OrElse _DBStr = "" Then
                Exit Sub
            End If
            _OutSQL = New List(Of String)
            _Form_Base._OFD.InitialDirectory = _MyPath & "\SQL"
            _Form_Base._OFD.FileName = "SQL*.txt"
            If Not _Form_Base._OFD.ShowDialog = DialogResult.OK Then
                Exit Sub
            End If
            _FlNm = _Form_Base._OFD.FileName
            If _FlNm = "" OrElse Not File.Exists(_FlNm) Then
                Exit Sub
            End If
            _Form_Base._Sts.Text = "SQL取込み開始"
            _Form_Base.Refresh()
            Using _Rd As New StreamReader(_FlNm, Encoding.GetEncoding(932))
                Do While _Rd.Peek() >= 0
                    _Ln = Trim(_Rd.ReadLine)
                    ' Lines that are empty, shorter than 22 characters, or already starting with
                    ' ";" are kept as comment lines. Lines that do not start with ";" get a ";"
                    ' prefix, so an empty line is written back as just ";".
                    If _Ln = "" OrElse _Ln.Length < 22 OrElse _Ln.StartsWith(";") Then
                        If _Ln.StartsWith(";") Then
                            _OutSQL.Add(_Ln)
                        Else
                            _OutSQL.Add(";" & _Ln)
                        End If
                    Else
                        ' _Cnt counts every line that is attempted, including lines that fail, and
                        ' is shown in the final status.
                        _Cnt += 1
                        ' The first 21 characters of a line are skipped, and the trimmed rest is
                        ' executed. For example, a 30-character line runs characters 22 to 30 as
                        ' the statement.
                        _LnAnsi = Trim(_Ln.Substring(21))
                        Try
                            Using cnSq11 As New SQLiteConnection(_DBStr)
                                Using cmSq11 As New SQLiteCommand
                                    cnSq11.Open()
                                    cmSq11.Connection = cnSq11
                                    cmSq11.CommandText = _LnAnsi
                                    Dim _RContNum As Integer = cmSq11.ExecuteNonQuery
                                    ' After a statement runs, its line is written back with ";",
                                    ' the current time and 取込 in front of it, which turns it into
                                    ' a comment line.
                                    _OutSQL.Add(";[" _
                                        & Now.ToString _
                                        & "]取込 " _
                                        & _Ln)
                                End Using
                            End Using
                        Catch ex As SQLiteException
                            _OutSQL.Add(";[" _
                                & Now.ToString _
                                & "]取込失敗 " _
                                & _Ln)
                        End Try
                    End If
                Loop
            End Using
            If _OutSQL.Count > 0 Then
                ' Overwrites the chosen file with the collected lines in their original order.
                Using _Wt As New System.IO.StreamWriter(_FlNm, False, System.Text.Encoding.GetEncoding(932))
                    For Each _OutLn As String In _OutSQL
                        _Wt.WriteLine(_OutLn)
                    Next
                End Using
            End If
            _Form_Base._Sts.Text = "SQL取込み終了(" _
                & _Cnt.ToString & "件)"
            _Form_Base.Refresh()
            ' Unlike the CSV imports, this also calls _ReadMemo, because the statements may have
            ' changed memo rows.
            _ReadScd()
            _ReadMemo()
            _Graf()
            _ReadMonth(False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the exception text to the debug output and to Err.log in _MyPath. Append is false, so
    ''' the log holds only the latest exception, with its time above it. Any failure while logging
    ''' is swallowed, so calling _LogOut from a Catch block cannot raise a new exception.
    ''' </summary>
    Public Sub _LogOut(_OutEx As Exception)
        Try
            Debug.WriteLine(_OutEx.ToString)
            Using SW As New System.IO.StreamWriter(_MyPath & "\Err.log", False, System.Text.Encoding.GetEncoding(932))
                SW.WriteLine(Now.ToString)
                SW.WriteLine(_OutEx.ToString)
            End Using
        Catch ex As Exception
            '終わり
        End Try
    End Sub
End Module
