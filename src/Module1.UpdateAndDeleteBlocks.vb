' Updates and deletes schedule entries in a SQLite database that comes in two layouts. The older
' layout keeps ScheData rows keyed by a YMD date plus integer Time1/Time2 values, with begin and
' end actions in SpecialAction rows keyed by date, start time and kind 1 or 2. The newer layout
' keeps 予定データ rows keyed by exact start and end date-times. _DelScd and _DelAllScd pick the layout
' from _DBVer (above 5 means the newer one), delete the rows, offer to delete photo files, then
' reload the shown data; the update routines change one row, the newer one also echoing each
' statement as literal SQL through _WrtSQLScd when _DBVer is 7 or more and _RqOutSQL is set. Every
' routine catches its own exceptions and hands them to _LogOut rather than passing them to the
' caller.
Imports System.IO
Imports System.Data.SQLite

Partial Module Module1

    ''' <summary>
    ''' Updates one row of the older layout, found by the old date and old start/end times, and with
    ''' _AllItem also brings its SpecialAction rows in line. The flags are tested in the order
    ''' _AllItem, _TimeOnly, _ItemOnly, _CommentOnly, and only the first one set chooses the columns
    ''' written; _ActData1 and _ActData2 go only to SpecialAction rows, never to ScheData.
    ''' </summary>
    Public Sub _UpdScdOld(_AllItem As Boolean, _NewDtTm1 As Date, _NewDtTm2 As Date, _Item As Integer, _Bgn As Integer,
                          _End As Integer, _ActData1 As String, _ActData2 As String, _Comment As String, _Preset As Integer,
                          _OldDtTm1 As Date, _OldDtTm2 As Date, _TimeOnly As Boolean,
                          _ItemOnly As Boolean, _CommentOnly As Boolean)

        Try
            ' Only the date of the old start goes into the key, and no statement here writes YMD,
            ' so the updated row keeps this same date.
            Dim _OldDt As Date = _OldDtTm1.Date
            Dim _OldTm1 As Integer
            Dim _OldTm2 As Integer
            Dim _NewTm1 As Integer
            Dim _NewTm2 As Integer
            Dim _Counts As Integer

            ' Integer division by 100 drops the two lowest digits of each _Dt2IntTimeL value;
            ' these truncated integers are what Time1 and Time2 hold and what the 2400 ceiling
            ' below is compared against.
            _NewTm1 = _Dt2IntTimeL(_NewDtTm1) \ 100
            _NewTm2 = _Dt2IntTimeL(_NewDtTm2) \ 100
            _OldTm1 = _Dt2IntTimeL(_OldDtTm1) \ 100
            _OldTm2 = _Dt2IntTimeL(_OldDtTm2) \ 100

            ' A start of 2200 with an end of 100 gives 2200 > 100, so the end becomes 2400; an end
            ' of 0 also becomes 2400. The old pair gets the same treatment, so its key follows the
            ' rule the deletes use.
            If _NewTm2 = 0 OrElse _NewTm1 > _NewTm2 Then _NewTm2 = 2400
            If _OldTm2 = 0 OrElse _OldTm1 > _OldTm2 Then _OldTm2 = 2400
            ' _ChkScdOld returning 0 means no row carries this key; the routine then leaves before
            ' touching the status text or the database.
            If _ChkScdOld(_OldDt, _OldTm1, _OldTm2) = 0 Then Exit Sub

            ' The status label is set and the form refreshed at once so the text shows before the
            ' blocking database work starts.
            _Form_Base._Sts.Text = "データ更新中"
            _Form_Base.Refresh()

            ' Each call opens its own connection from _DBStr; the Using block closes connection
            ' and command even when a statement throws.
            Using _Con As New SQLiteConnection(_DBStr), _Cmd As New SQLiteCommand
                _Con.Open()
                _Cmd.Connection = _Con
                ' Every branch binds the old key (@_odt, @_otm1, @_otm2), so only the row found by
                ' _ChkScdOld is changed, in place.
                If _AllItem Then
                    _Cmd.CommandText =
                        "Update ScheData Set Time1 = @_tm1,Time2 = @_tm2,Itemcd = @_item,BeginScd = @_bgn,EndScd = @_end,Remark = @_cmnt Where YMD = @_odt And Time1 = @_otm1 And Time2 = @_otm2"
                    _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _NewTm1
                    _Cmd.Parameters.Add("@_tm2", DbType.Int32).Value = _NewTm2
                    _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _Item
                    _Cmd.Parameters.Add("@_bgn", DbType.Int32).Value = _Bgn
                    _Cmd.Parameters.Add("@_end", DbType.Int32).Value = _End
                    _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _Comment
                    _Cmd.Parameters.Add("@_odt", DbType.Date).Value = _OldDt
                    _Cmd.Parameters.Add("@_otm1", DbType.Int32).Value = _OldTm1
                    _Cmd.Parameters.Add("@_otm2", DbType.Int32).Value = _OldTm2
                Else
                    If _TimeOnly Then
                        _Cmd.CommandText =
                            "Update ScheData Set Time1 = @_tm1,Time2 = @_tm2 Where YMD = @_odt And Time1 = @_otm1 And Time2 = @_otm2"
                        _Cmd.Parameters.Add("@_tm1", DbType.Int32).Value = _NewTm1
                        _Cmd.Parameters.Add("@_tm2", DbType.Int32).Value = _NewTm2
                        _Cmd.Parameters.Add("@_odt", DbType.Date).Value = _OldDt
                        _Cmd.Parameters.Add("@_otm1", DbType.Int32).Value = _OldTm1
                        _Cmd.Parameters.Add("@_otm2", DbType.Int32).Value = _OldTm2
                    Else
                        If _ItemOnly Then
                            _Cmd.CommandText =
                                "Update ScheData Set Itemcd = @_item Where YMD = @_odt And Time1 = @_otm1 And Time2 = @_otm2"
                            _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _Item
                            _Cmd.Parameters.Add("@_odt", DbType.Date).Value = _OldDt
                            _Cmd.Parameters.Add("@_otm1", DbType.Int32).Value = _OldTm1
                            _Cmd.Parameters.Add("@_otm2", DbType.Int32).Value = _OldTm2
                        Else
                            If _CommentOnly Then
                                _Cmd.CommandText =
                                    "Update ScheData Set Remark = @_cmnt Where YMD = @_odt And Time1 = @_otm1 And Time2 = @_otm2"
                                _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _Comment
                                _Cmd.Parameters.Add("@_odt", DbType.Date).Value = _OldDt
                                _Cmd.Parameters.Add("@_otm1", DbType.Int32).Value = _OldTm1
                                _Cmd.Parameters.Add("@_otm2", DbType.Int32).Value = _OldTm2
                            End If
                        End If
                    End If
                End If
                _Counts = _Cmd.ExecuteNonQuery()
                _Con.Dispose()

            End Using

            ' SpecialAction rows are reconciled only on a full update. _Bgn or _End above 1 means
            ' the entry should carry a begin (kind 1) or end (kind 2) action; 1 or less means any
            ' such row at the old start is removed.
            If _AllItem Then
                If _Bgn > 1 Then
                    ' For begin code 6 with a positive _Preset, the action data becomes the preset
                    ' number as text, e.g. _Preset 15 gives "15", replacing whatever _ActData1
                    ' held.
                    If _Bgn = 6 AndAlso _Preset > 0 Then _ActData1 = _Preset.ToString
                    ' No kind-1 row at the old start: if the new start is free a row is added
                    ' there, otherwise the row already at the new start is updated where it stands
                    ' (old and new key both _NewTm1).
                    If _ChkSplAct(_OldDt, _OldTm1, 1) = 0 Then
                        If _ChkSplAct(_OldDt, _NewTm1, 1) = 0 Then
                            _AddSplAct(_OldDt, _NewTm1, 1, _ActData1)
                        Else
                            _UpdSplAct(_OldDt, _NewTm1, _NewTm1, 1, _ActData1, _AllItem)
                        End If
                    Else
                        ' A kind-1 row exists at the old start; if the start did not move it is
                        ' updated at that same key.
                        If _NewTm1 = _OldTm1 Then
                            _UpdSplAct(_OldDt, _OldTm1, _NewTm1, 1, _ActData1, _AllItem)
                        Else
                            ' If the start moved, _UpdSplAct gets the old and new start; a kind-1
                            ' row already at the new start is deleted first, leaving that key
                            ' free. Example: moving 900 to 1000 with rows at both removes the 1000
                            ' row, then passes 900 and 1000 to _UpdSplAct.
                            If _ChkSplAct(_OldDt, _NewTm1, 1) = 0 Then
                                _UpdSplAct(_OldDt, _OldTm1, _NewTm1, 1, _ActData1, _AllItem)
                            Else
                                _DelSplAct(_OldDt, _NewTm1, 1)
                                _UpdSplAct(_OldDt, _OldTm1, _NewTm1, 1, _ActData1, _AllItem)
                            End If
                        End If
                    End If
                Else
                    If _ChkSplAct(_OldDt, _OldTm1, 1) > 0 Then _DelSplAct(_OldDt, _OldTm1, 1)
                End If

                ' End actions (kind 2) follow the same four cases as begin actions above, using
                ' _ActData2 and no preset substitution.
                If _End > 1 Then
                    If _ChkSplAct(_OldDt, _OldTm1, 2) = 0 Then
                        If _ChkSplAct(_OldDt, _NewTm1, 2) = 0 Then
                            _AddSplAct(_OldDt, _NewTm1, 2, _ActData2)
                        Else
                            _UpdSplAct(_OldDt, _NewTm1, _NewTm1, 2, _ActData2, _AllItem)
                        End If
                    Else
                        If _NewTm1 = _OldTm1 Then
                            _UpdSplAct(_OldDt, _OldTm1, _NewTm1, 2, _ActData2, _AllItem)
                        Else
                            If _ChkSplAct(_OldDt, _NewTm1, 2) = 0 Then
                                _UpdSplAct(_OldDt, _OldTm1, _NewTm1, 2, _ActData2, _AllItem)
                            Else
                                _DelSplAct(_OldDt, _NewTm1, 2)
                                _UpdSplAct(_OldDt, _OldTm1, _NewTm1, 2, _ActData2, _AllItem)
                            End If
                        End If
                    End If
                Else
                    ' Removal uses _OldTm1, the start at which _ChkSplAct found the row.
                    If _ChkSplAct(_OldDt, _OldTm1, 2) > 0 Then _DelSplAct(_OldDt, _OldTm1, 2)
                End If
            End If

        Catch _ex As Exception
            ' An exception from the SpecialAction helpers comes after the ScheData update has run;
            ' it is only logged, and that update stays in place.
            _LogOut(_ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates one row of the newer layout, keyed by the exact old start and end date-times. Unlike
    ''' the older routine, it writes action data, _Preset and, from _DBVer 7, the item sub data
    ''' straight into the same row, with no SpecialAction handling. Flags are tested in order
    ''' _AllItem, _TimeOnly, _ItemOnly, _CommentOnly, _SubOnly.
    ''' </summary>
    Public Sub _UpdScdNew(_AllItem As Boolean, _NewDtTm1 As Date, _NewDtTm2 As Date, _Item As Integer, _Bgn As Integer, _End As Integer,
                          _ActData1 As String, _ActData2 As String, _Comment As String, _Preset As Integer,
                          _OldDtTm1 As Date, _OldDtTm2 As Date, _ItemSub As String,
                          _TimeOnly As Boolean, _ItemOnly As Boolean, _CommentOnly As Boolean, _SubOnly As Boolean)

        Try
            Dim _Counts As Integer

            ' A negative _Item or a missing row (_ChkScdNew returning 0) ends the call before
            ' anything is shown or written; the _Item test applies even to updates that do not
            ' write the item.
            If _Item < 0 OrElse _ChkScdNew(_OldDtTm1, _OldDtTm2) = 0 Then Exit Sub

            _Form_Base._Sts.Text = "データ更新中"
            _Form_Base.Refresh()

            Using _Con As New SQLiteConnection(_DBStr), _Cmd As New SQLiteCommand
                _Con.Open()
                _Cmd.Connection = _Con
                ' Only versions 7 and up have the アイテム補助データ column, so the full update writes it
                ' only then; @_sub is bound only in that case, keeping parameters in step with the
                ' text.
                If _AllItem Then
                    If _DBVer >= 7 Then
                        _Cmd.CommandText =
                            "Update 予定データ Set 開始日時 = @_dttm1,終了日時 = @_dttm2,アイテムNo = @_item,開始時動作 = @_bgn,開始時動作データ = @_bgndata,予告時間 = @_ntc,終了時動作 = @_end,終了時動作データ = @_enddata,コメント = @_cmnt,アイテム補助データ = @_sub Where 開始日時 = @_odttm1 And 終了日時 = @_odttm2"
                    Else
                        _Cmd.CommandText =
                            "Update 予定データ Set 開始日時 = @_dttm1,終了日時 = @_dttm2,アイテムNo = @_item,開始時動作 = @_bgn,開始時動作データ = @_bgndata,予告時間 = @_ntc,終了時動作 = @_end,終了時動作データ = @_enddata,コメント = @_cmnt Where 開始日時 = @_odttm1 And 終了日時 = @_odttm2"
                    End If

                    _Cmd.Parameters.Add("@_dttm1", DbType.DateTime).Value = _NewDtTm1
                    _Cmd.Parameters.Add("@_dttm2", DbType.DateTime).Value = _NewDtTm2
                    _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _Item
                    _Cmd.Parameters.Add("@_bgn", DbType.Int32).Value = _Bgn
                    _Cmd.Parameters.Add("@_bgndata", DbType.String).Value = _ActData1
                    _Cmd.Parameters.Add("@_ntc", DbType.Int32).Value = _Preset
                    _Cmd.Parameters.Add("@_end", DbType.Int32).Value = _End
                    _Cmd.Parameters.Add("@_enddata", DbType.String).Value = _ActData2
                    _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _Comment
                    _Cmd.Parameters.Add("@_odttm1", DbType.DateTime).Value = _OldDtTm1
                    _Cmd.Parameters.Add("@_odttm2", DbType.DateTime).Value = _OldDtTm2
                    If _DBVer >= 7 Then
                        _Cmd.Parameters.Add("@_sub", DbType.String).Value = _ItemSub
                        ' The echoed statement carries literal values rather than parameters:
                        ' date-times are formatted yyyy-MM-dd HH:mm:ss and each single quote in
                        ' text is doubled, so a comment of it's is written as 'it''s'. It is
                        ' produced before ExecuteNonQuery runs.
                        If _RqOutSQL Then
                            _WrtSQLScd(
                                "Update 予定データ Set 開始日時 = '" & _NewDtTm1.ToString("yyyy-MM-dd HH:mm:ss") &
                                "',終了日時 = '" & _NewDtTm2.ToString("yyyy-MM-dd HH:mm:ss") &
                                "',アイテムNo = " & _Item.ToString &
                                ",開始時動作 = " & _Bgn.ToString & ",開始時動作データ = '" & Replace(_ActData1, "'", "''") & "',予告時間 = " & _Preset.ToString &
                                ",終了時動作 = " & _End.ToString & ",終了時動作データ = '" & Replace(_ActData2, "'", "''") & "',コメント = '" & Replace(_Comment, "'", "''") &
                                "',アイテム補助データ = '" & Replace(_ItemSub, "'", "''") & "' Where 開始日時 = '" &
                                _OldDtTm1.ToString("yyyy-MM-dd HH:mm:ss") & "' And 終了日時 = '" _
                                & _OldDtTm2.ToString("yyyy-MM-dd HH:mm:ss") & "'")
                        End If
                    End If
                Else
                    ' Each partial update binds only the columns it changes plus the old key, and
                    ' echoes the same statement in literal form under the same _DBVer 7 and
                    ' _RqOutSQL condition.
                    If _TimeOnly Then
                        _Cmd.CommandText =
                            "Update 予定データ Set 開始日時 = @_dttm1,終了日時 = @_dttm2 Where 開始日時 = @_odttm1 And 終了日時 = @_odttm2"

                        _Cmd.Parameters.Add("@_dttm1", DbType.DateTime).Value = _NewDtTm1
                        _Cmd.Parameters.Add("@_dttm2", DbType.DateTime).Value = _NewDtTm2
                        _Cmd.Parameters.Add("@_odttm1", DbType.DateTime).Value = _OldDtTm1
                        _Cmd.Parameters.Add("@_odttm2", DbType.DateTime).Value = _OldDtTm2
                        If _DBVer >= 7 AndAlso _RqOutSQL Then _WrtSQLScd("Update 予定データ Set 開始日時 = '" & _NewDtTm1.ToString("yyyy-MM-dd HH:mm:ss") &
                                                 "',終了日時 = '" & _NewDtTm2.ToString("yyyy-MM-dd HH:mm:ss") & "' Where 開始日時 = '" & _OldDtTm1.ToString("yyyy-MM-dd HH:mm:ss") &
                                                 "' And 終了日時 = '" _
                                                & _OldDtTm2.ToString("yyyy-MM-dd HH:mm:ss") & "'")
                    Else
                        If _ItemOnly Then
                            _Cmd.CommandText =
                                "Update 予定データ Set アイテムNo = @_item Where 開始日時 = @_odttm1 And 終了日時 = @_odttm2"

                            _Cmd.Parameters.Add("@_item", DbType.Int32).Value = _Item
                            _Cmd.Parameters.Add("@_odttm1", DbType.DateTime).Value = _OldDtTm1
                            _Cmd.Parameters.Add("@_odttm2", DbType.DateTime).Value = _OldDtTm2
                            If _DBVer >= 7 AndAlso _RqOutSQL Then _WrtSQLScd("Update 予定データ Set アイテムNo = " & _Item.ToString &
                                                     " Where 開始日時 = '" & _OldDtTm1.ToString("yyyy-MM-dd HH:mm:ss") &
                                                     "' And 終了日時 = '" _
                                                    & _OldDtTm2.ToString("yyyy-MM-dd HH:mm:ss") & "'")
                        Else
                            If _CommentOnly Then
                                _Cmd.CommandText =
                                    "Update 予定データ Set コメント = @_cmnt Where 開始日時 = @_odttm1 And 終了日時 = @_odttm2"

                                _Cmd.Parameters.Add("@_cmnt", DbType.String).Value = _Comment
                                _Cmd.Parameters.Add("@_odttm1", DbType.DateTime).Value = _OldDtTm1
                                _Cmd.Parameters.Add("@_odttm2", DbType.DateTime).Value = _OldDtTm2
                                If _DBVer >= 7 AndAlso _RqOutSQL Then _WrtSQLScd("Update 予定データ Set コメント = '" & Replace(_Comment, "'", "''") &
                                                         "' Where 開始日時 = '" & _OldDtTm1.ToString("yyyy-MM-dd HH:mm:ss") &
                                                         "' And 終了日時 = '" _
                                                        & _OldDtTm2.ToString("yyyy-MM-dd HH:mm:ss") & "'")
                            Else
                                ' _DBVer > 6 is the same integer test as _DBVer >= 7; the sub-data
                                ' column exists only from version 7, so a sub-only change is built
                                ' only then.
                                If _DBVer > 6 AndAlso _SubOnly Then
                                    _Cmd.CommandText =
                                        "Update 予定データ Set アイテム補助データ = @_sub Where 開始日時 = @_odttm1 And 終了日時 = @_odttm2"

                                    _Cmd.Parameters.Add("@_sub", DbType.String).Value = _ItemSub
                                    _Cmd.Parameters.Add("@_odttm1", DbType.DateTime).Value = _OldDtTm1
                                    _Cmd.Parameters.Add("@_odttm2", DbType.DateTime).Value = _OldDtTm2
                                    If _DBVer >= 7 AndAlso _RqOutSQL Then _WrtSQLScd("Update 予定データ Set アイテム補助データ = '" & Replace(_ItemSub, "'", "''") &
                                                             "' Where 開始日時 = '" & _OldDtTm1.ToString("yyyy-MM-dd HH:mm:ss") &
                                                             "' And 終了日時 = '" _
                                                            & _OldDtTm2.ToString("yyyy-MM-dd HH:mm:ss") & "'")
                                End If
                            End If
                        End If
                    End If
                End If
                _Counts = _Cmd.ExecuteNonQuery()
                _Con.Dispose()
            End Using
            ' _Wrt_Dirty runs only after ExecuteNonQuery has returned; a throw skips it and goes
            ' straight to the log.
            _Wrt_Dirty()
        Catch _ex As Exception
            _LogOut(_ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the entry with the given start and end from whichever layout _DBVer selects, then
    ''' offers to remove photo files named after its start time and reloads the display.
    ''' </summary>
    Public Sub _DelScd(_DtTm1 As Date, _DtTm2 As Date)
        Try
            Dim _Rslt As Boolean

            ' With no database version, no connection string, or either bound equal to _NullDate,
            ' the call ends with nothing deleted or shown.
            If _DBVer = 0 OrElse _DBStr = "" OrElse _DtTm1 = _NullDate OrElse _DtTm2 = _NullDate Then Exit Sub
            ' Newer layout: the exact start/end pair must exist before the status text changes and
            ' the row is removed.
            If _DBVer > 5 Then
                If _ChkScdNew(_DtTm1, _DtTm2) = 0 Then Exit Sub
                _Form_Base._Sts.Text = "データ削除中"
                _Form_Base.Refresh()
                _DelScdNew(_DtTm1, _DtTm2)
            Else
                Dim _Date As Date = _DtTm1.Date
                Dim _Time1 As Integer = _Dt2IntTimeL(_DtTm1) \ 100
                Dim _Time2 As Integer = _Dt2IntTimeL(_DtTm2) \ 100

                ' An end of 0, or an end earlier than the start, is turned into 2400 before the
                ' existence check.
                If _Time2 = 0 OrElse _Time1 > _Time2 Then _Time2 = 2400
                If _ChkScdOld(_Date, _Time1, _Time2) = 0 Then Exit Sub

                _Form_Base._Sts.Text = "データ削除中"
                _Form_Base.Refresh()
                _DelScdOld(_Date, _Time1, _Time2)
            End If

            ' The photo folder is named from _SelDt as yyMMdd, two digits each for year, month and
            ' day, under _MyPath\Photos.
            Dim _Path As String = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")

            If Directory.Exists(_Path) Then
                ' Only files whose names start with the truncated start time padded to four digits
                ' and an underscore are matched, so other entries' photos on that day stay.
                ' Example: a start value of 930 gives names beginning 0930_.
                Dim _oFls As String() = Directory.GetFiles(_Path, (_Dt2IntTimeL(_DtTm1) \ 100).ToString("0000_*.*"))
                For Each _oFl In _oFls
                    ' The question is asked once. Yes deletes this file and every later match
                    ' without asking again. No stops before any file is deleted. Files go to the
                    ' Recycle Bin (through FileIO.FileSystem: Mono's My.Computer.FileSystem.DeleteFile
                    ' takes the file for a folder).
                    If Not _Rslt Then
                        If MsgBox("画像データがあります｡削除しますか？", vbYesNo, "画像削除確認") = vbYes Then
                            FileIO.FileSystem.DeleteFile(_oFl, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            _Rslt = True
                        Else
                            Exit For
                        End If
                    Else
                        FileIO.FileSystem.DeleteFile(_oFl, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                    End If
                Next
            End If

            ' These steps run whether or not the photo prompt was answered Yes; the entry row is
            ' already gone by this point.
            _InSelect = False
            _SelIdx = -1
            _ReadScd()
            _ReadMonth(False)
            _ModeReset()

            _Form_Base._Sts.Text = "データ削除終了"
            _Form_Base.Refresh()

        Catch _ex As Exception
            _LogOut(_ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one older-layout row by date and integer times, then any kind 1 and kind 2
    ''' SpecialAction rows at its start. The 2400 rule is applied here too, so a direct caller
    ''' passing an end of 0 or an end before the start builds the same key that _DelScd does.
    ''' </summary>
    Public Sub _DelScdOld(_Date As Date, _Time1 As Integer, _Time2 As Integer)
        Try
            If _Time2 = 0 OrElse _Time1 > _Time2 Then _Time2 = 2400

            Using _Con As New SQLiteConnection(_DBStr), _Cmd As New SQLiteCommand
                _Con.Open()
                With _Cmd
                    .Connection = _Con
                    .CommandText = "Delete From ScheData Where YMD = @_dt And Time1 = @_tm1 And Time2 = @_tm2"
                    .Parameters.Add("@_dt", DbType.Date).Value = _Date
                    .Parameters.Add("@_tm1", DbType.Int32).Value = _Time1
                    .Parameters.Add("@_tm2", DbType.Int32).Value = _Time2
                    .ExecuteNonQuery()
                    _Con.Dispose()
                End With
            End Using

            ' Action rows are keyed by date, start time and kind, so both kinds at _Time1 are
            ' checked and removed after the ScheData delete; if that delete throws, these lines
            ' are skipped.
            If _ChkSplAct(_Date, _Time1, 1) > 0 Then _DelSplAct(_Date, _Time1, 1)

            If _ChkSplAct(_Date, _Time1, 2) > 0 Then _DelSplAct(_Date, _Time1, 2)

        Catch _ex As Exception
            _LogOut(_ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the newer-layout row whose start and end equal the given date-times exactly; there
    ''' is no existence check here, and _DelScd runs _ChkScdNew before calling it.
    ''' </summary>
    Public Sub _DelScdNew(_DtTm1 As Date, _DtTm2 As Date)
        Try

            Using _Con As New SQLiteConnection(_DBStr), _Cmd As New SQLiteCommand
                _Con.Open()
                With _Cmd
                    .Connection = _Con
                    .CommandText = "Delete From 予定データ Where 開始日時 = @_dttm1 And 終了日時 = @_dttm2"
                    .Parameters.Add("@_dttm1", DbType.DateTime).Value = _DtTm1
                    .Parameters.Add("@_dttm2", DbType.DateTime).Value = _DtTm2
                    .ExecuteNonQuery()
                    _Con.Dispose()
                End With

                ' The echo uses the same yyyy-MM-dd HH:mm:ss literal form as the update echoes and
                ' is produced only after the delete has returned.
                If _DBVer >= 7 AndAlso _RqOutSQL Then _WrtSQLScd("Delete From 予定データ Where 開始日時 = '" & _DtTm1.ToString("yyyy-MM-dd HH:mm:ss") &
                                     "' And 終了日時 = '" & _DtTm2.ToString("yyyy-MM-dd HH:mm:ss") & "'")

            End Using
            _Wrt_Dirty()
        Catch _ex As Exception
            _LogOut(_ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every entry of one date in the selected layout, offers to remove that day's photos
    ''' and reloads the month data.
    ''' </summary>
    Public Sub _DelAllScd(_Date As Date)
        Try
            Dim _Rslt As Boolean

            ' Same guards as _DelScd, but with no existence check, so the date's deletes run even
            ' when it holds no entries.
            If _DBVer = 0 OrElse _DBStr = "" OrElse _Date = _NullDate Then Exit Sub

            _Form_Base._Sts.Text = "当日データ削除中"
            _Form_Base.Refresh()

            If _DBVer > 5 Then
                _DelAllScdNew(_Date)
            Else
                _DelAllScdOld(_Date)
            End If

            Dim _Path As String = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")

            If Directory.Exists(_Path) Then
                ' Here every file in the folder is a candidate, not only those of one start time;
                ' the single prompt works as in _DelScd, so one Yes sends them all to the Recycle
                ' Bin and No removes none.
                Dim _oFls As String() = Directory.GetFiles(_Path)
                For Each _oFl In _oFls
                    If Not _Rslt Then
                        If MsgBox("画像データがあります｡削除しますか？", vbYesNo, "画像削除確認") = vbYes Then
                            FileIO.FileSystem.DeleteFile(_oFl, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            _Rslt = True
                        Else
                            Exit For
                        End If
                    Else
                        FileIO.FileSystem.DeleteFile(_oFl, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                    End If
                Next
            End If

            ' Only the month data is reloaded and the mode reset; unlike _DelScd, _InSelect,
            ' _SelIdx and _ReadScd are not touched.
            _ReadMonth(False)
            _ModeReset()

            _Form_Base._Sts.Text = "当日データ削除終了"
            _Form_Base.Refresh()
        Catch _ex As Exception
            _LogOut(_ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all rows for the date from ScheData, ScheData2 and SpecialAction, each on its own
    ''' connection with no shared transaction, so an exception in a later delete leaves the earlier
    ''' ones done and is only logged.
    ''' </summary>
    Public Sub _DelAllScdOld(_Date As Date)
        Try

            Using _Con As New SQLiteConnection(_DBStr), _Cmd As New SQLiteCommand
                _Con.Open()
                With _Cmd
                    .Connection = _Con
                    .CommandText = "Delete From ScheData Where YMD = @_dt"
                    .Parameters.Add("@_dt", DbType.Date).Value = _Date
                    .ExecuteNonQuery()
                    _Con.Dispose()
                End With
            End Using

            ' ScheData2 is cleared by the same YMD date key as ScheData.
            Using _Con As New SQLiteConnection(_DBStr), _Cmd As New SQLiteCommand
                _Con.Open()
                With _Cmd
                    .Connection = _Con
                    .CommandText = "Delete From ScheData2 Where YMD = @_dt"
                    .Parameters.Add("@_dt", DbType.Date).Value = _Date
                    .ExecuteNonQuery()
                    _Con.Dispose()
                End With
            End Using

            ' Action rows of every kind and start time on the date are removed as well, so none
            ' remain for the deleted entries.
            Using _Con As New SQLiteConnection(_DBStr), _Cmd As New SQLiteCommand
                _Con.Open()
                With _Cmd
                    .Connection = _Con
                    .CommandText = "Delete From SpecialAction Where YMD = @_dt"
                    .Parameters.Add("@_dt", DbType.Date).Value = _Date
                    .ExecuteNonQuery()
                    _Con.Dispose()
                End With
            End Using

        Catch _ex As Exception
            _LogOut(_ex)
        End Try
    End Sub
End Module
