' Adds, updates and deletes a template's schedule entries and memo entries in a SQLite database,
' reading every value from controls on _Form_Opt. Each method returns at once when _DBVer is 0 or
' _DBStr is empty, then picks a schema by _DBVer: above 5 it uses the numbered template tables
' keyed by _SelTmplt, otherwise the TemplateData tables keyed by the date _TmpltDt. When _DBVer is
' exactly 5, the schedule methods also write or delete start and end action rows in TemplateSA, on
' a second connection opened after the main statement has run. The update and delete methods find
' their rows from values in the selected list rows, so the matching list row must be selected
' before they are called. Exceptions go to _LogOut and are not rethrown, and no transaction joins
' the main statement with the TemplateSA statements, so a failure in a later statement leaves
' earlier ones in place.
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Math
Imports System.Char
Imports System.Data.SQLite
Imports OzUDLib.Ozum
Imports WMPLib
Imports OzCalendar
Imports OzUDLib.TextNvwL
Imports OzUDLib.PicBox
Imports PushButton
Imports OzUDLib.DirList
Imports OzUDLib.DwgView

Partial Module Module1

    '<Remarks>データベースエンジンのバージョン</Remarks>

    '<Remarks>選択されたテンプレート名</Remarks>

    '<Remarks>データベース名称</Remarks>

    '<Remarks>選択されたテンプレートの実施日</Remarks>

    '<Remarks>フォーム変数</Remarks>

    '****************************************************
    '*
    '*   テンプレート予定の追加
    '*
    '****************************************************
    Public Sub _AddScdTmp()

        ' Selected start and end action codes. Both schema branches set them, and the TemplateSA
        ' block below reuses them after the first connection is closed.
        Dim _bgnSA As Integer
        Dim _endSA As Integer

        Try
            ' No database version or no connection string means there is nothing to write to, so
            ' the method ends silently.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            Using _Cn As New SQLiteConnection(_DBStr)
                Using _Cm As New SQLiteCommand

                    _Cn.Open()
                    _Cm.Connection = _Cn

                    ' Versions above 5 store one row per entry with the action data and notice
                    ' time inline. Lower versions use TemplateData, which has no columns for those
                    ' values.
                    If _DBVer > 5 Then

                        _Cm.CommandText = "Insert Into 予定テンプレート (テンプレートNo,開始時刻,終了時刻,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント)" & _
                                                              " Values(@_no,@_tm1,@_tm2,@_item,@_bgn,@_bgndata,@_ntim,@_end,@_enddata,@_cmnt)"
                        _Cm.Parameters.Add("@_no", DbType.Int32).Value = _SelTmplt                                      'テンプレートナンバリング
                        ' Integer division by 100 drops the last two digits of IntTime, e.g.
                        ' 123456 becomes 1234. The same conversion is used for every stored time
                        ' in this module, so stored times stay comparable with the list's first
                        ' column.
                        _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                        _Cm.Parameters.Add("@_tm2", DbType.Int32).Value = _Form_Opt._UD_EndTime_STmp.IntTime \ 100      '時刻の変更
                        ' Item numbers are stored 1-based from the combo position, e.g. the third
                        ' entry gives 3. With no selection, SelectedIndex is -1 and the stored
                        ' value is 0.
                        _Cm.Parameters.Add("@_item", DbType.Int32).Value = _Form_Opt._CbBx_Item_STmp.SelectedIndex + 1  'アイテムの変更
                        ' A SelectedValue of Nothing converts to 0 here. A value that cannot be
                        ' converted throws and is logged, and then no row is inserted.
                        _bgnSA = CType(_Form_Opt._CbBx_BgnAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_bgn", DbType.Int32).Value = _bgnSA                                        '開始時アクションの変更
                        ' Action code 8 stores the resume time instead of the text box. The time
                        ' is formatted by the "00:00" pattern, e.g. IntTime 123456 gives 1234,
                        ' which becomes "12:34", and 93000 gives 930, which becomes "09:30".
                        If _bgnSA = 8 Then
                            _Cm.Parameters.Add("@_bgndata", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                        Else
                            _Cm.Parameters.Add("@_bgndata", DbType.String).Value = _Form_Opt._TB_BgnData_STmp.Text      '開始時アクションデータの変更
                        End If
                        ' The notice time is stored only in the newer schema.
                        _Cm.Parameters.Add("@_ntim", DbType.Int32).Value = _Form_Opt._UD_Notice_STmp.Value              '予告時間の変更
                        _endSA = CType(_Form_Opt._CbBx_EndAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_end", DbType.Int32).Value = _endSA                                        '終了時アクションの変更
                        If _endSA = 8 Then
                            _Cm.Parameters.Add("@_enddata", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                        Else
                            _Cm.Parameters.Add("@_enddata", DbType.String).Value = _Form_Opt._TB_EndData_STmp.Text  '終了時アクションデータの変更
                        End If
                        _Cm.Parameters.Add("@_cmnt", DbType.String).Value = _Form_Opt._TB_Comment_STmp.Text             'コメントの変更

                    Else 'if (_DBVer > 5)

                        ' In the older schema the template is identified by its date _TmpltDt
                        ' rather than a template number. Only the action codes are stored here;
                        ' their data goes to TemplateSA, and only when _DBVer is 5.
                        _Cm.CommandText = "Insert Into TemplateData (YMD,Time1,Time2,Itemcd,BeginScd,EndScd,Remark)" & _
                                                              " Values(@_dt,@_tm1,@_tm2,@_item,@_bgn,@_end,@_cmnt)"
                        _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt                        'テンプレートナンバリング
                        _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                        _Cm.Parameters.Add("@_tm2", DbType.Int32).Value = _Form_Opt._UD_EndTime_STmp.IntTime \ 100      '時刻の変更
                        _Cm.Parameters.Add("@_item", DbType.Int32).Value = _Form_Opt._CbBx_Item_STmp.SelectedIndex + 1  'アイテムの変更
                        _bgnSA = CType(_Form_Opt._CbBx_BgnAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_bgn", DbType.Int32).Value = _bgnSA                                        '開始時アクションの変更
                        _endSA = CType(_Form_Opt._CbBx_EndAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_end", DbType.Int32).Value = _endSA                                        '終了時アクションの変更
                        _Cm.Parameters.Add("@_cmnt", DbType.String).Value = _Form_Opt._TB_Comment_STmp.Text             'コメントの変更

                    End If

                    ' This inserts a single row. A duplicate key, if the table defines one, raises
                    ' an exception that goes to the catch, and the TemplateSA inserts are then
                    ' skipped.
                    _Cm.ExecuteNonQuery()
                    _Cn.Dispose()
                End Using
            End Using

            ' Only version 5 keeps action data in TemplateSA. Versions below 5 keep just the codes
            ' in TemplateData, and versions above 5 already stored the data inline.
            If _DBVer = 5 Then

                ' An action code of 0 means no action, so no TemplateSA row is written for it.
                If CType(_Form_Opt._CbBx_BgnAct_STmp.SelectedValue, Integer) > 0 Then
                    Using _Cn As New SQLiteConnection(_DBStr)
                        Using _Cm As New SQLiteCommand

                            _Cn.Open()
                            _Cm.Connection = _Cn
                            '開始時動作のみを追加
                            _Cm.CommandText = "Insert Into TemplateSA (YMD,Time1,Begin_End,ActData)" & _
                                                              " Values(@_dt,@_tm1,@_b_e,@_data)"
                            _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt                        'テンプレートナンバリング
                            _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                            ' Begin_End tells the two action rows apart: 1 is the start action and
                            ' 2 is the end action. Both rows share the same YMD and Time1.
                            _Cm.Parameters.Add("@_b_e", DbType.Int32).Value = 1                             '開始時動作
                            If _bgnSA = 8 Then
                                _Cm.Parameters.Add("@_data", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                            Else
                                _Cm.Parameters.Add("@_data", DbType.String).Value = _Form_Opt._TB_BgnData_STmp.Text '開始時アクションデータの変更
                            End If

                            _Cm.ExecuteNonQuery()
                            _Cn.Dispose()
                        End Using
                    End Using
                End If

                If CType(_Form_Opt._CbBx_EndAct_STmp.SelectedValue, Integer) > 0 Then
                    Using _Cn As New SQLiteConnection(_DBStr)
                        Using _Cm As New SQLiteCommand

                            _Cn.Open()
                            _Cm.Connection = _Cn
                            '終了時動作のみを追加
                            _Cm.CommandText = "Insert Into TemplateSA (YMD,Time1,Begin_End,ActData)" & _
                                                              " Values(@_dt,@_tm1,@_b_e,@_data)"
                            _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt                        'テンプレートナンバリング
                            ' The end-action row is keyed by the entry's start time, not its end
                            ' time. This lets update and delete match both action rows with the
                            ' same YMD and Time1 pair.
                            _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                            _Cm.Parameters.Add("@_b_e", DbType.Int32).Value = 2                             '終了時動作
                            If _endSA = 8 Then
                                _Cm.Parameters.Add("@_data", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                            Else
                                _Cm.Parameters.Add("@_data", DbType.String).Value = _Form_Opt._TB_EndData_STmp.Text '終了時アクションデータの変更
                            End If

                            _Cm.ExecuteNonQuery()
                            _Cn.Dispose()
                        End Using
                    End Using
                End If

            End If
        Catch ex As Exception
            ' Any exception in the whole method, including a failed open or a bad selection, ends
            ' here. The caller cannot tell that nothing, or only part, was written.
            _LogOut(ex)
        End Try

    End Sub

    '****************************************************
    '*
    '*   テンプレート予定の更新 
    '*
    '****************************************************
    Public Sub _UpdScdTmp()

        ' These are reused in the TemplateSA block below, as in _AddScdTmp.
        Dim _bgnSA As Integer
        Dim _endSA As Integer

        Try
            ' This guard is the same as in _AddScdTmp: no version or no connection string means
            ' nothing to update.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            Using _Cn As New SQLiteConnection(_DBStr)
                Using _Cm As New SQLiteCommand

                    _Cn.Open()
                    _Cm.Connection = _Cn

                    ' Both branches set the new values from the editor and match the row by its
                    ' key before the edit. Parameters are bound by name, so the order of Add calls
                    ' does not affect the statement.
                    If _DBVer > 5 Then

                        _Cm.CommandText = "Update 予定テンプレート Set 開始時刻 = @_tm1,終了時刻 = @_tm2,アイテムNo = @_item,開始時動作 = @_bgn,開始時動作データ = @_bgndata,予告時間 = @_ntim,終了時動作 = @_end,終了時動作データ = @_enddata,コメント = @_cmnt" & _
                                          " Where テンプレートNo = @_no And 開始時刻 = @_otm1"
                        ' The new start time may differ from the one the row is stored under,
                        ' which is why the WHERE clause uses a separate @_otm1.
                        _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                        _Cm.Parameters.Add("@_tm2", DbType.Int32).Value = _Form_Opt._UD_EndTime_STmp.IntTime \ 100      '時刻の変更
                        _Cm.Parameters.Add("@_item", DbType.Int32).Value = _Form_Opt._CbBx_Item_STmp.SelectedIndex + 1  'アイテムの変更
                        _bgnSA = CType(_Form_Opt._CbBx_BgnAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_bgn", DbType.Int32).Value = _bgnSA                                        '開始時アクションの変更
                        If _bgnSA = 8 Then
                            _Cm.Parameters.Add("@_bgndata", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                        Else
                            _Cm.Parameters.Add("@_bgndata", DbType.String).Value = _Form_Opt._TB_BgnData_STmp.Text      '開始時アクションデータの変更
                        End If
                        _Cm.Parameters.Add("@_ntim", DbType.Int32).Value = _Form_Opt._UD_Notice_STmp.Value              '予告時間の変更
                        _endSA = CType(_Form_Opt._CbBx_EndAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_end", DbType.Int32).Value = _endSA                                        '終了時アクションの変更
                        If _endSA = 8 Then
                            _Cm.Parameters.Add("@_enddata", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                        Else
                            _Cm.Parameters.Add("@_enddata", DbType.String).Value = _Form_Opt._TB_EndData_STmp.Text  '終了時アクションデータの変更
                        End If
                        _Cm.Parameters.Add("@_cmnt", DbType.String).Value = _Form_Opt._TB_Comment_STmp.Text             'コメントの変更

                        ' The template number and the old start time together pick the row. If
                        ' nothing is selected in _LV_STmp, SelectedItems(0) throws and nothing is
                        ' updated.
                        _Cm.Parameters.Add("@_no", DbType.Int32).Value = _SelTmplt                  'テンプレートナンバリング
                        ' The row is found by its start time from before the edit (the list's first column),
                        ' so a changed start time moves the entry.
                        _Cm.Parameters.Add("@_otm1", DbType.Int32).Value = CType(_Form_Opt._LV_STmp.SelectedItems(0).SubItems(0).Text, Integer)

                    Else 'if (_DBVer > 5)

                        ' In the older schema the row is matched by template date and old start
                        ' time, so two entries that share a start time on that date would both be
                        ' changed.
                        _Cm.CommandText = "Update TemplateData Set Time1 = @_tm1,Time2 = @_tm2,ItemCD = @_item,BeginScd = @_bgn,EndScd = @_end,Remark = @_cmnt" & _
                                          " Where YMD = @_dt And Time1 = @_otm1"
                        _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                        _Cm.Parameters.Add("@_tm2", DbType.Int32).Value = _Form_Opt._UD_EndTime_STmp.IntTime \ 100      '時刻の変更
                        _Cm.Parameters.Add("@_item", DbType.Int32).Value = _Form_Opt._CbBx_Item_STmp.SelectedIndex + 1  'アイテムの変更
                        _bgnSA = CType(_Form_Opt._CbBx_BgnAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_bgn", DbType.Int32).Value = _bgnSA                                        '開始時アクションの変更
                        _endSA = CType(_Form_Opt._CbBx_EndAct_STmp.SelectedValue, Integer)
                        _Cm.Parameters.Add("@_end", DbType.Int32).Value = _endSA                                        '終了時アクションの変更
                        _Cm.Parameters.Add("@_cmnt", DbType.String).Value = _Form_Opt._TB_Comment_STmp.Text             'コメントの変更

                        _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt                  'テンプレートナンバリング
                        ' This is the same old-start-time key as in the newer branch, read from
                        ' the first column of the selected list row.
                        _Cm.Parameters.Add("@_otm1", DbType.Int32).Value = CType(_Form_Opt._LV_STmp.SelectedItems(0).SubItems(0).Text, Integer)  'テンプレートナンバリング

                    End If

                    _Cm.ExecuteNonQuery()
                    _Cn.Dispose()
                End Using
            End Using

            ' Only version 5 keeps action data in a separate table, so only it needs TemplateSA
            ' updated.
            If _DBVer = 5 Then

                ' A TemplateSA row exists only where an earlier add or edit set the action, so an
                ' action first set in this edit gets its row inserted.
                If CType(_Form_Opt._CbBx_BgnAct_STmp.SelectedValue, Integer) > 0 Then
                    Using _Cn As New SQLiteConnection(_DBStr)
                        Using _Cm As New SQLiteCommand

                            _Cn.Open()
                            _Cm.Connection = _Cn
                            '開始時動作のみを追加
                            _Cm.CommandText = "Update TemplateSA Set Time1 = @_tm1,ActData = @_data  Where YMD = @_dt And Time1 = @_otm1 And Begin_End = 1"
                            ' Time1 moves to the new start time, so the action row stays keyed to
                            ' its entry when the start time is edited.
                            _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                            If _bgnSA = 8 Then
                                _Cm.Parameters.Add("@_data", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                            Else
                                _Cm.Parameters.Add("@_data", DbType.String).Value = _Form_Opt._TB_BgnData_STmp.Text '開始時アクションデータの変更
                            End If
                            _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt                  'テンプレートナンバリング
                            ' The old start time finds the existing start-action row, the row with
                            ' Begin_End 1.
                            _Cm.Parameters.Add("@_otm1", DbType.Int32).Value = CType(_Form_Opt._LV_STmp.SelectedItems(0).SubItems(0).Text, Integer)  'テンプレートナンバリング

                            ' Zero affected rows means no start-action row existed before. The
                            ' same command then inserts one, reusing the @_dt, @_tm1 and @_data
                            ' values already bound.
                            If _Cm.ExecuteNonQuery() = 0 Then
                                _Cm.CommandText = "Insert Into TemplateSA (YMD,Time1,Begin_End,ActData) Values(@_dt,@_tm1,1,@_data)"
                                _Cm.ExecuteNonQuery()
                            End If
                            _Cn.Dispose()
                        End Using
                    End Using
                End If

                ' The end action works like the start action, with Begin_End 2 and the end-action
                ' data.
                If CType(_Form_Opt._CbBx_EndAct_STmp.SelectedValue, Integer) > 0 Then
                    Using _Cn As New SQLiteConnection(_DBStr)
                        Using _Cm As New SQLiteCommand

                            _Cn.Open()
                            _Cm.Connection = _Cn
                            '終了時動作のみを追加
                            _Cm.CommandText = "Update TemplateSA Set Time1 = @_tm1,ActData = @_data  Where YMD = @_dt And Time1 = @_otm1 And Begin_End = 2"
                            ' This is the entry's new start time, not its end time, because
                            ' TemplateSA rows for both actions are keyed by start time.
                            _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = _Form_Opt._UD_StartTime_STmp.IntTime \ 100    '時刻の変更
                            If _endSA = 8 Then
                                _Cm.Parameters.Add("@_data", DbType.String).Value = (_Form_Opt._UD_Resume_STmp.IntTime \ 100).ToString("00:00")
                            Else
                                _Cm.Parameters.Add("@_data", DbType.String).Value = _Form_Opt._TB_EndData_STmp.Text '終了時アクションデータの変更
                            End If
                            _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt                     'テンプレートナンバリング
                            _Cm.Parameters.Add("@_otm1", DbType.Int32).Value = CType(_Form_Opt._LV_STmp.SelectedItems(0).SubItems(0).Text, Integer) 'テンプレートナンバリング

                            ' If no end-action row existed, one is inserted with Begin_End 2 and
                            ' the same bound values.
                            If _Cm.ExecuteNonQuery() = 0 Then
                                _Cm.CommandText = "Insert Into TemplateSA (YMD,Time1,Begin_End,ActData) Values(@_dt,@_tm1,2,@_data)"
                                _Cm.ExecuteNonQuery()
                            End If
                            _Cn.Dispose()
                        End Using
                    End Using
                End If

            End If

        Catch ex As Exception
            ' Exceptions are logged and swallowed. If the TemplateSA step fails, the main row has
            ' already been updated.
            _LogOut(ex)
        End Try

    End Sub

    '****************************************************
    '*
    '*   テンプレート予定の削除 
    '*
    '****************************************************
    Public Sub _DelScdTmp()

        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            ' A template must be chosen in _CbBx_TMst. An index of -1 means no selection, and the
            ' method exits without deleting anything.
            If _Form_Opt._CbBx_TMst.SelectedIndex = -1 Then Exit Sub

            Using _Cn As New SQLiteConnection(_DBStr)
                Using _Cm As New SQLiteCommand

                    _Cn.Open()
                    _Cm.Connection = _Cn

                    If _DBVer > 5 Then

                        ' The entry is found by template number and by the start time in the first
                        ' column of the selected _LV_STmp row.
                        _Cm.CommandText = "Delete From 予定テンプレート Where テンプレートNo = @_no And 開始時刻 = @_tm1"
                        _Cm.Parameters.Add("@_no", DbType.Int32).Value = _SelTmplt          'テンプレートナンバリング
                        _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = CType(_Form_Opt._LV_STmp.SelectedItems(0).SubItems(0).Text, Integer)

                    Else 'if (_DBVer > 5)

                        ' In the older schema the entry is found by template date and start time.
                        ' Every row on that date with that start time is removed.
                        _Cm.CommandText = "Delete From TemplateData Where YMD = @_dt And Time1 = @_tm1"
                        _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt            'テンプレートナンバリング
                        _Cm.Parameters.Add("@_tm1", DbType.Int32).Value = CType(_Form_Opt._LV_STmp.SelectedItems(0).SubItems(0).Text, Integer)

                    End If

                    _Cm.ExecuteNonQuery()
                    _Cn.Dispose()

                End Using
            End Using

            ' The WHERE clause here has no Begin_End condition, so both the start-action and
            ' end-action rows for the entry are removed together.
            If _DBVer = 5 Then
                Using _Cn As New SQLiteConnection(_DBStr)
                    Using _Cm As New SQLiteCommand

                        _Cn.Open()
                        _Cm.Connection = _Cn

                        _Cm.CommandText = "Delete From TemplateSA Where YMD = @_dt And Time1 = @_otm1"
                        _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt
                        ' The same selected list row supplies the start time again, so the
                        ' TemplateSA rows deleted match the entry deleted above.
                        _Cm.Parameters.Add("@_otm1", DbType.Int32).Value = CType(_Form_Opt._LV_STmp.SelectedItems(0).SubItems(0).Text, Integer)

                        _Cm.ExecuteNonQuery()
                        _Cn.Dispose()

                    End Using
                End Using
            End If

        Catch ex As Exception
            ' A failure here, such as no selected list row, is only logged.
            _LogOut(ex)
        End Try
    End Sub

    '****************************************************
    '*
    '*   テンプレートメモの追加
    '*
    '****************************************************
    Public Sub _AddMemTmp()

        Try
            ' This guard is the same as in the schedule methods.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            Using _Cn As New SQLiteConnection(_DBStr)
                Using _Cm As New SQLiteCommand

                    _Cn.Open()
                    _Cm.Connection = _Cn
                    ' Versions above 5 number each memo within its template. Lower versions store
                    ' memos by date only, with no number.
                    If _DBVer > 5 Then

                        _Cm.CommandText = "Insert Into メモテンプレート (テンプレートNo,メモNo,メモ,データ)" & _
                                                             " Values(@_tno,@_mno,@_memo,@_data)"
                        ' The memo belongs to the template number chosen in _SelTmplt.
                        _Cm.Parameters.Add("@_tno", DbType.Int32).Value = _SelTmplt                  'テンプレートナンバリング

                        ' The new memo number is one above the number in the last list row, e.g.
                        ' last 3 gives 4, so the list must be ordered by memo number; the list is
                        ' read only when it has rows.
                        If _Form_Opt._LV_MTmp.Items.Count > 0 Then
                            '現在のメモ数をカウント
                            _Cm.Parameters.Add("@_mno", DbType.Int32).Value = CType(_Form_Opt._LV_MTmp.Items.Item(_Form_Opt._LV_MTmp.Items.Count - 1).SubItems(0).Text, Integer) + 1
                        Else
                            ' With no rows the number is 1.
                            _Cm.Parameters.Add("@_mno", DbType.Int32).Value = 1
                        End If

                        ' The memo text is taken as typed. An empty text box stores an empty
                        ' string.
                        _Cm.Parameters.Add("@_memo", DbType.String).Value = _Form_Opt._TB_Memo_MTmp.Text  'メモの内容
                        ' The data column is always written as an empty string.
                        _Cm.Parameters.Add("@_data", DbType.String).Value = ""                     'データは当面使用しない

                    Else
                        ' Older-schema memos carry the template date and a RqsDt column. They have
                        ' no memo number, so later updates and deletes must match them by text.
                        _Cm.CommandText = "Insert Into TemplateData2 (YMD,Remark,RqsDt)" & _
                                                             " Values(@_dt,@_memo,@_dt2)"
                        _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt                  'テンプレートナンバリング
                        _Cm.Parameters.Add("@_memo", DbType.String).Value = _Form_Opt._TB_Memo_MTmp.Text  'メモの内容
                        ' Today() gives the current date with no time part.
                        _Cm.Parameters.Add("@_dt2", DbType.Date).Value = Today()

                    End If

                    ' A single row is inserted. Any failure goes to the catch and is logged.
                    _Cm.ExecuteNonQuery()
                    _Cn.Dispose()
                End Using
            End Using

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    '****************************************************
    '*
    '*   テンプレートメモの更新
    '*
    '****************************************************
    Public Sub _UpdMemTmp()

        Try
            ' With no version or no connection string, no update is made.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub

            Using _Cn As New SQLiteConnection(_DBStr)
                Using _Cm As New SQLiteCommand

                    _Cn.Open()
                    _Cm.Connection = _Cn

                    ' The newer schema finds the memo by template number and memo number. The
                    ' older schema finds it by template date and the memo's old text.
                    If _DBVer > 5 Then
                        _Cm.CommandText = "Update メモテンプレート Set メモ = @_memo" &
                                          " Where テンプレートNo = @_tno And メモNo = @_mno"
                        _Cm.Parameters.Add("@_memo", DbType.String).Value = _Form_Opt._TB_Memo_MTmp.Text  'メモの内容
                        _Cm.Parameters.Add("@_tno", DbType.Int32).Value = _SelTmplt         'テンプレートナンバリング
                        ' The memo number is read from the first column of the selected _LV_MTmp
                        ' row. A missing selection or non-numeric text throws and is logged.
                        _Cm.Parameters.Add("@_mno", DbType.Int32).Value = CType(_Form_Opt._LV_MTmp.SelectedItems(0).SubItems(0).Text, Integer)  'メモナンバリング
                    Else
                        ' Because older rows are matched by text, every memo on that date with the
                        ' same old text gets the new text.
                        _Cm.CommandText = "Update TemplateData2 Set Remark = @_memo" &
                                          " Where YMD = @_dt And Remark = @_omemo"
                        _Cm.Parameters.Add("@_memo", DbType.String).Value = _Form_Opt._TB_Memo_MTmp.Text  'メモの内容
                        _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt
                        ' The old text comes from the second column of the selected list row, so
                        ' that column must hold the memo exactly as stored.
                        _Cm.Parameters.Add("@_omemo", DbType.String).Value = _Form_Opt._LV_MTmp.SelectedItems(0).SubItems(1).Text  'メモの内容

                    End If
                    _Cm.ExecuteNonQuery()
                    _Cn.Dispose()

                End Using
            End Using

        Catch ex As Exception
            ' Failures are logged and not rethrown.
            _LogOut(ex)
        End Try
    End Sub

    '****************************************************
    '*
    '*   テンプレートメモの削除
    '*
    '****************************************************
    Public Sub _DelMemTmp()

        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            ' As in _DelScdTmp, a template must be selected in _CbBx_TMst before any memo is
            ' deleted.
            If _Form_Opt._CbBx_TMst.SelectedIndex = -1 Then Exit Sub

            Using _Cn As New SQLiteConnection(_DBStr)
                Using _Cm As New SQLiteCommand

                    _Cn.Open()
                    _Cm.Connection = _Cn

                    If _DBVer > 5 Then
                        ' Deleting leaves a gap in the memo numbers. _AddMemTmp still numbers new
                        ' memos from the last list row, so a gap does not cause a number to be
                        ' reused unless the last memo was the one deleted.
                        _Cm.CommandText = "Delete From メモテンプレート Where テンプレートNo = @_no And メモNo = @_mno"
                        _Cm.Parameters.Add("@_no", DbType.Int32).Value = _SelTmplt          'テンプレートナンバリング
                        _Cm.Parameters.Add("@_mno", DbType.Int32).Value = CType(_Form_Opt._LV_MTmp.SelectedItems(0).SubItems(0).Text, Integer)
                    Else
                        ' Older-schema memos are matched by date and text, so every memo on that
                        ' date with identical text is deleted together.
                        _Cm.CommandText = "Delete From TemplateData2 Where YMD = @_dt And Remark = @_omem"
                        _Cm.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt            'テンプレートナンバリング
                        _Cm.Parameters.Add("@_omem", DbType.String).Value = _Form_Opt._LV_MTmp.SelectedItems(0).SubItems(1).Text
                    End If

                    _Cm.ExecuteNonQuery()
                    _Cn.Dispose()
                End Using
            End Using

        Catch ex As Exception
            ' Any exception, including one from reading the list selection, is logged, and the
            ' memo stays in the table.
            _LogOut(ex)
        End Try
    End Sub

End Module
