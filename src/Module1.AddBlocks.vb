' Reads schedule and memo rows from a SQLite calendar database and marks calendar cells, builds
' the list of recently used comments, and inserts or updates schedule entries. Each public entry
' point checks `_DBVer` and calls an Old variant for version 5 or lower, where the table is
' ScheData with a date plus integer times. Otherwise it calls a New variant, where the table is
' 予定データ with full date-times. All of them open their own connection from `_DBStr` and work through
' shared module state such as `_GK`, `_UseComment` and `_OrgIdx`. After writing, the add and
' update paths reload the schedule and month views and then call `_ModeReset`.
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Data.SQLite
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports WMPLib

Partial Module Module1
    '----------------------------------------------------------------------------
    '   変数定義
    '----------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------
    '   月のデータ読込
    '------------------------------------------------------------------------------------------------------------
    Public Sub _ReadMonthNew(_AllDay As Boolean, _ReadDt1 As Date, _ReadDt2 As Date, _ThisMonth1 As Date, _ThisMonth2 As Date)
        ' Day offset from a memo's start date, used to walk every day the memo spans.
        Dim _Cnt As Integer
        Dim _dt3 As Date
        Try
            ' First pass reads schedule rows that overlap the read range; dates are formatted
            ' yyyy-MM-dd so the text comparison matches the output of SQLite's Date().
            Using _CN As New SQLiteConnection(_DBStr)
                Using _CM As New SQLiteCommand
                    _CN.Open()
                    _CM.Connection = _CN
                    _CM.CommandText = "Select *,Date(開始日時) As 開始日,Date(終了日時) As 終了日 From 予定データ " & _
                                      "Where 終了日 >= '" & _ReadDt1.ToString("yyyy-MM-dd") & _
                                      "' And 開始日 <= '" & _ReadDt2.ToString("yyyy-MM-dd") & "'" & _
                                      " Order By 開始日時"
                    Using _DR As SQLiteDataReader = _CM.ExecuteReader
                        While _DR.Read
                            With _DR
                                ' Only the start day of a schedule row is marked, so an entry
                                ' running over several days shows on its first day only.
                                _dt3 = CDate(.Item("開始日時")).Date
                                ' The background is changed only for days inside the displayed
                                ' month, and today's cell is never recolored here.
                                If _dt3 >= _ThisMonth1 AndAlso _dt3 <= _ThisMonth2 AndAlso _dt3 <> Today Then
                                    _Form_Cal._Cal.SetBackColor(_dt3, Color.Khaki, False)
                                End If
                                _GK = _GetKana(_ChgStr(.Item("コメント")))
                                If _GK IsNot Nothing AndAlso _GK(0) <> "" Then
                                    ' When the first element is a valid path, only the bare file
                                    ' name is shown, e.g. a path to "alarm.wav" shows as
                                    ' "[alarm]".
                                    If _PathValid(_GK(0)) Then _GK(0) = Path.GetFileNameWithoutExtension(_GK(0))
                                    _Form_Cal._Cal.AppendText(_dt3, "[" & _GK(0) & "]", True)
                                End If
                            End With
                        End While
                    End Using
                    _CN.Dispose()
                End Using
            End Using
            ' Second pass reads memo rows with parameters; unlike schedules, a memo is drawn on
            ' every day it covers.
            Using _CN As New SQLiteConnection(_DBStr)
                Using _CM As New SQLiteCommand
                    _CN.Open()
                    _CM.Connection = _CN
                    _CM.CommandText = "Select * From メモデータ Where " & _
                                      "終了日 >= @_dt1 And 開始日 <= @_dt2 Order By 開始日,メモNo"
                    _CM.Parameters.Add("@_dt1", DbType.Date).Value = _ReadDt1
                    _CM.Parameters.Add("@_dt2", DbType.Date).Value = _ReadDt2
                    Using _DR2 As SQLiteDataReader = _CM.ExecuteReader
                        While _DR2.Read
                            With _DR2
                                _GK = _GetKana(_ChgStr(.Item("メモ")))
                                If _GK IsNot Nothing AndAlso _GK(0) <> "" Then
                                    ' Starting at -1 makes the first pass use offset 0; for a memo
                                    ' from the 30th to the 1st of the next month, offsets 0, 1 and
                                    ' 2 give three days, and offset 3 exits the loop.
                                    _Cnt = -1
                                    Do
                                        _Cnt += 1
                                        _dt3 = CDate(.Item("開始日")).AddDays(_Cnt)
                                        If _dt3 > CDate(.Item("終了日")) Then Exit Do
                                        If _dt3 >= _ThisMonth1 AndAlso _dt3 <= _ThisMonth2 AndAlso _dt3 <> Today Then
                                            _Form_Cal._Cal.SetBackColor(_dt3, Color.Khaki, False)
                                        End If
                                        ' Text is appended even for days outside the displayed
                                        ' month; memo text uses angle brackets, while schedule
                                        ' text uses square brackets.
                                        _Form_Cal._Cal.AppendText(_dt3, "<" & _GK(0) & ">", True)
                                    Loop
                                End If
                            End With
                        End While
                    End Using
                    _CN.Dispose()
                End Using
            End Using

        Catch ex As Exception
            ' Errors are only logged, so cells already marked before a failure stay marked.
            _LogOut(ex)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------
    '   使用コメントリスト作成
    '------------------------------------------------------------------------------------------------------------
    Public Sub _UsedCmntList()
        Try
            ' With no database configured, the comment list is left as it was.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            If _DBVer > 5 Then
                _UsedCmntListNew()
            Else
                _UsedCmntListOld()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _UsedCmntListOld()
        Dim _stDt1 As Date
        Dim _stDt2 As Date
        Dim _sep() As String = {vbCrLf}
        Dim _Str() As String
        Dim _Str2 As String
        Try
            ' The window is 40 days on each side of the selected date, e.g. the 10th of May gives
            ' the 31st of March through the 19th of June.
            _stDt1 = DateAdd(DateInterval.Day, -40, _SelDt).Date
            _stDt2 = DateAdd(DateInterval.Day, +40, _SelDt).Date

            _WordCnt = -1
            _UseComment.Clear()
            ' Default memo lines from the options text box go in first, so they stay ahead of
            ' database comments; blank lines are dropped by the split.
            _Str = _Form_Opt._TB_DftMemo.Text.Split(_sep, StringSplitOptions.RemoveEmptyEntries)
            For Each _Str2 In _Str
                If _Str2 <> "" Then _UseComment.Add(_Str2)
            Next
            Using _CN As New SQLiteConnection(_DBStr)
                Using _CM As New SQLiteCommand
                    _CM.Connection = _CN
                    _CN.Open()
                    ' Returns at most 20 remarks, the most used first and ties in text order.
                    _CM.CommandText = "Select Remark,Count(*) As Cnt From ScheData " & _
                                      "Where YMD >= @_dt1 And YMD <= @_dt2 " & _
                                      "Group By Remark Having Remark <> '' " & _
                                      "Order By Count(*) Desc,Remark Limit 20"
                    _CM.Parameters.Add("@_dt1", DbType.Date).Value = _stDt1
                    _CM.Parameters.Add("@_dt2", DbType.Date).Value = _stDt2
                    Using _DR As SQLiteDataReader = _CM.ExecuteReader
                        While _DR.Read
                            With _DR
                                _GK = _GetKana(_ChgStr(.Item("Remark")))
                                If _GK IsNot Nothing AndAlso _GK(0) <> "" Then
                                    ' Path-valued remarks are skipped, and Contains keeps a remark
                                    ' from repeating a default line or an earlier row.
                                    If _PathValid(_GK(0)) Then
                                        _GK(0) = ""
                                    Else
                                        If Not _UseComment.Contains(_GK(0)) Then _UseComment.Add(_GK(0))
                                    End If
                                End If
                            End With
                        End While
                    End Using
                    _CN.Dispose()
                End Using
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _UsedCmntListNew()
        Dim _stDt1 As Date
        Dim _stDt2 As Date
        Dim _sep() As String = {vbCrLf}
        Dim _Str() As String
        Dim _Str2 As String
        Try
            ' Same ±40 day window as the old-schema version, e.g. the 10th of May gives the 31st
            ' of March through the 19th of June.
            _stDt1 = DateAdd(DateInterval.Day, -40, _SelDt).Date
            _stDt2 = DateAdd(DateInterval.Day, +40, _SelDt).Date

            _WordCnt = -1
            _UseComment.Clear()
            ' Default lines are listed before database comments, so database text never displaces
            ' them.
            _Str = _Form_Opt._TB_DftMemo.Text.Split(_sep, StringSplitOptions.RemoveEmptyEntries)
            For Each _Str2 In _Str
                If _Str2 <> "" Then _UseComment.Add(_Str2)
            Next
            Using _CN As New SQLiteConnection(_DBStr)
                Using _CM As New SQLiteCommand
                    _CM.Connection = _CN
                    _CN.Open()
                    ' Counts only schedules overlapping the window, grouped by comment text, with
                    ' the same top-20 limit and ordering as the old schema.
                    _CM.CommandText = "Select コメント,Count(*) As Cnt,Date(開始日時) As 開始日,Date(終了日時) As 終了日 From 予定データ " & _
                                        "Where 終了日 >= '" & _stDt1.ToString("yyyy-MM-dd") & _
                                        "' And 開始日 <= '" & _stDt2.ToString("yyyy-MM-dd") & "'" & _
                                        " Group By コメント Having コメント <> '' Order By Count(*) Desc,コメント Limit 20"
                    Using _DR As SQLiteDataReader = _CM.ExecuteReader
                        While _DR.Read
                            With _DR
                                _GK = _GetKana(_ChgStr(.Item("コメント")))
                                If _GK IsNot Nothing AndAlso _GK(0) <> "" Then
                                    ' Comments that are valid paths are left out of the list.
                                    If _PathValid(_GK(0)) Then
                                        _GK(0) = ""
                                    Else
                                        If Not _UseComment.Contains(_GK(0)) Then _UseComment.Add(_GK(0))
                                    End If
                                End If
                            End With
                        End While
                    End Using
                    _CN.Dispose()
                End Using
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   データの追加
    '------------------------------------------------------------------------------------------------------------
    Public Sub _AdScd(_DtTm1 As Date, _DtTm2 As Date, _Item As Integer, _Bgn As Integer, _End As Integer, _ActData1 As String, _ActData2 As String, _Comment As String, _Preset As Integer, _ItemSub As String)
        Try
            ' Nothing is written without a database, a start and end date, an item, and a start no
            ' later than the end.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            If _DtTm1 = _NullDate OrElse _DtTm2 = _NullDate OrElse _DtTm1 > _DtTm2 OrElse _Item = 0 Then Exit Sub
            ' Version 5 or lower has no item sub-data column, so `_ItemSub` is passed only to the
            ' new-schema insert.
            If _DBVer > 5 Then
                _AdScdNew(_DtTm1, _DtTm2, _Item, _Bgn, _End, _ActData1, _ActData2, _Comment, _Preset, _ItemSub)
            Else
                _AdScdOld(_DtTm1, _DtTm2, _Item, _Bgn, _End, _ActData1, _ActData2, _Comment, _Preset)
            End If
            ' The status text and the view reload run even when the inner method returned without
            ' inserting.
            _Form_Base._Sts.Text = "データ登録終了"
            _Form_Base.Refresh()
            _ReadScd()
            _ReadMonth(False)
            _ModeReset()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _AdScdOld(_DtTm1 As Date, _DtTm2 As Date, _Item As Integer, _Bgn As Integer, _End As Integer, _ActData1 As String, _ActData2 As String, _Comment As String, _Preset As Integer)
        Dim _YMD As Date
        Dim _tm1 As Integer
        Dim _tm2 As Integer
        Dim _M1 As _MemoStrct
        Try
            _YMD = _DtTm1.Date
            ' Integer division by 100 drops the last two digits of `_Dt2IntTimeL`'s value; the
            ' result is compared with 2400 below.
            _tm1 = _Dt2IntTimeL(_DtTm1) \ 100
            _tm2 = _Dt2IntTimeL(_DtTm2) \ 100
            ' An end of 0 or an end before the start becomes 2400, so 23:00 to 0:00 is stored as
            ' 2300 to 2400.
            If _tm2 = 0 OrElse _tm1 > _tm2 Then
                _tm2 = 2400
            End If
            _OrgIdx = -1
            ' Item codes of 90 or more pick an entry from `_Memo`, e.g. 92 picks `_Memo(2)`; its
            ' text replaces the comment, the item becomes 1, and `_OrgIdx` keeps the index.
            If _Item >= 90 Then
                _OrgIdx = _Item - 90
                _M1 = _Memo(_OrgIdx)
                _Comment = _M1._Memo
                _Item = 1
            End If
            ' A positive result from `_ChkScdOld` stops the insert before anything is written.
            If _ChkScdOld(_YMD, _tm1, _tm2) > 0 Then Exit Sub
            _Form_Base._Sts.Text = "データ登録中"
            _Form_Base.Refresh()
            Using _CN As New SQLiteConnection(_DBStr)
                Using _CM As New SQLiteCommand
                    _CN.Open()
                    _CM.Connection = _CN
                    _CM.CommandText = "Insert Into ScheData" & _
                        " (YMD,Time1,Time2,Itemcd,BeginScd,EndScd,Remark) Values(" & _
                        "@_dt,@_tm1,@_tm2,@_item,@_bgn,@_end,@_cmnt" & _
                        ")"
                    _CM.Parameters.Add("@_dt", DbType.Date).Value = _YMD
                    _CM.Parameters.Add("@_tm1", DbType.Int32).Value = _tm1
                    _CM.Parameters.Add("@_tm2", DbType.Int32).Value = _tm2
                    _CM.Parameters.Add("@_item", DbType.Int32).Value = _Item
                    _CM.Parameters.Add("@_bgn", DbType.Int32).Value = _Bgn
                    _CM.Parameters.Add("@_end", DbType.Int32).Value = _End
                    _CM.Parameters.Add("@_cmnt", DbType.String).Value = _Comment
                    _CM.ExecuteNonQuery()
                    _CN.Dispose()
                End Using
            End Using
            ' A start action is added only for action codes above 1 and only if none exists yet
            ' for this date, start time and kind 1; for item 6 a preset number replaces the action
            ' data.
            If _Bgn > 1 AndAlso _ChkSplAct(_YMD, _tm1, 1) = 0 Then
                If _Item = 6 AndAlso _Preset > 0 Then _ActData1 = CStr(_Preset)
                _AddSplAct(_YMD, _tm1, 1, _ActData1)
            End If
            ' The end action is keyed on the start time as well, with kind 2.
            If _End > 1 AndAlso _ChkSplAct(_YMD, _tm1, 2) = 0 Then _AddSplAct(_YMD, _tm1, 2, _ActData2)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _AdScdNew(_Dttm1 As Date, _Dttm2 As Date, _Item As Integer, _Bgn As Integer, _End As Integer, _ActData1 As String, _ActData2 As String, _Comment As String, _Preset As Integer, _ItemSub As String)
        Dim _M1 As _MemoStrct
        Try
            ' This rejects equal start and end times, which `_AdScd` lets through.
            If _Item < 1 OrElse _Dttm1 >= _Dttm2 Then Exit Sub
            _OrgIdx = -1
            If _Item >= 90 Then
                _OrgIdx = _Item - 90
                _M1 = _Memo(_OrgIdx)
                _Comment = _M1._Memo
                _Item = 1
            End If
            ' A positive result from `_ChkScdNew` stops the insert before the status text changes.
            If _ChkScdNew(_Dttm1, _Dttm2) > 0 Then Exit Sub
            _Form_Base._Sts.Text = "データ登録中"
            _Form_Base.Refresh()
            Using _CN As New SQLiteConnection(_DBStr)
                Using _CM As New SQLiteCommand
                    _CN.Open()
                    _CM.Connection = _CN
                    ' Version 7 and later have the extra item sub-data column, so the statement
                    ' and its parameter list must change together.
                    If _DBVer >= 7 Then
                        _CM.CommandText = "Insert Into 予定データ" & _
                            " (開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント,アイテム補助データ) Values(" & _
                            "@_dttm1,@_dttm2,@_item,@_bgn,@_bgndata,@_notc,@_end,@_enddata,@_cmnt,@_sub" & _
                            ")"
                    Else
                        _CM.CommandText = "Insert Into 予定データ" & _
                            " (開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント) Values(" & _
                            "@_dttm1,@_dttm2,@_item,@_bgn,@_bgndata,@_notc,@_end,@_enddata,@_cmnt" & _
                            ")"
                    End If
                    _CM.Parameters.Add("@_dttm1", DbType.DateTime).Value = _Dttm1
                    _CM.Parameters.Add("@_dttm2", DbType.DateTime).Value = _Dttm2
                    _CM.Parameters.Add("@_item", DbType.Int32).Value = _Item
                    _CM.Parameters.Add("@_bgn", DbType.Int32).Value = _Bgn
                    _CM.Parameters.Add("@_bgndata", DbType.String).Value = _ActData1
                    ' The preset value is stored in the 予告時間 column.
                    _CM.Parameters.Add("@_notc", DbType.Int32).Value = _Preset
                    _CM.Parameters.Add("@_end", DbType.Int32).Value = _End
                    _CM.Parameters.Add("@_enddata", DbType.String).Value = _ActData2
                    _CM.Parameters.Add("@_cmnt", DbType.String).Value = _Comment
                    If _DBVer >= 7 Then
                        _CM.Parameters.Add("@_sub", DbType.String).Value = _ItemSub
                        ' When `_RqOutSQL` is set, a literal copy of the insert is written through
                        ' `_WrtSQLScd`, with single quotes doubled in the text values.
                        If _RqOutSQL Then
                            _WrtSQLScd("Insert Into 予定データ" & _
                                " (開始日時,終了日時,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント,アイテム補助データ) Values(" & _
                                "'" & _Dttm1.ToString("yyyy-MM-dd HH:mm:ss") & "','" & _
                                    _Dttm2.ToString("yyyy-MM-dd HH:mm:ss") & "'," & _
                                    _Item.ToString & "," & _
                                    _Bgn.ToString & ",'" & _
                                    Replace(_ActData1, "'", "''") & "'," & _
                                    _Preset.ToString & "," & _
                                    _End.ToString & ",'" & _
                                    Replace(_ActData2, "'", "''") & "','" & Replace(_Comment, "'", "''") & "','" & _
                                    Replace(_ItemSub, "'", "''") & "'" & _
                                ")")
                        End If
                    End If
                    _CM.ExecuteNonQuery()
                    _CN.Dispose()
                End Using
            End Using
            ' Reached only after a successful insert, because any exception goes straight to the
            ' log.
            _Wrt_Dirty()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   データの更新
    '------------------------------------------------------------------------------------------------------------
    Public Sub _UpdScd(_AllItem As Boolean, _NewDtTm1 As Date, _NewDtTm2 As Date, _Item As Integer, _Bgn As Integer, _End As Integer, _ActData1 As String, _ActData2 As String, _Comment As String, _Preset As Integer, _OldDtTm1 As Date, _OldDtTm2 As Date, _ItemSub As String, _TimeOnly As Boolean, _ItemOnly As Boolean, _CommentOnly As Boolean, _SubOnly As Boolean)
        Dim _Dir1 As String
        Dim _Dir2 As String
        Dim _Ext As String
        Dim _FN As String
        Dim _Files() As String
        Dim _Seq As Integer
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            ' A zero item is rejected only when the item itself is being changed.
            If (_AllItem OrElse _ItemOnly) AndAlso _Item = 0 Then Exit Sub
            ' The new dates are checked only for full or time-only updates; other updates jump
            ' past the check.
            If Not _AllItem AndAlso Not _TimeOnly Then GoTo L_AllOK
            If _NewDtTm1 = _NullDate OrElse _NewDtTm2 = _NullDate OrElse _NewDtTm1 > _NewDtTm2 Then
                Exit Sub
            End If
L_AllOK:
            If _DBVer > 5 Then
                _UpdScdNew(_AllItem, _NewDtTm1, _NewDtTm2, _Item, _Bgn, _End, _ActData1, _ActData2, _Comment, _Preset, _OldDtTm1, _OldDtTm2, _ItemSub, _TimeOnly, _ItemOnly, _CommentOnly, _SubOnly)
            Else
                _UpdScdOld(_AllItem, _NewDtTm1, _NewDtTm2, _Item, _Bgn, _End, _ActData1, _ActData2, _Comment, _Preset, _OldDtTm1, _OldDtTm2, _TimeOnly, _ItemOnly, _CommentOnly)
            End If
            ' Photos are moved only when both the old and the new start are set.
            If _OldDtTm1 <> _NullDate AndAlso _NewDtTm1 <> _NullDate Then
                _Dir1 = _MyPath & "\Photos\" & _OldDtTm1.ToString("yyMMdd")
                _Dir2 = _MyPath & "\Photos\" & _NewDtTm1.ToString("yyMMdd")
                If _OldDtTm1 <> _NewDtTm1 AndAlso Directory.Exists(_Dir1) Then
                    ' Photos are found in the old day folder by the HHMM prefix of the old start,
                    ' e.g. a 09:30 start matches "0930_*.*"; a time change on the same day also
                    ' renames files.
                    For Each _FN In Directory.GetFiles(_Dir1, (_Dt2IntTimeL(_OldDtTm1) \ 100).ToString("0000_*.*"))
                        If Not Directory.Exists(_Dir2) Then Directory.CreateDirectory(_Dir2)
                        _Ext = Path.GetExtension(_FN)
                        ' Each file gets the first free sequence from 001 to 100 under the new
                        ' start, e.g. "1000_001.jpg", unless a file named 1000_001 exists with any
                        ' extension; if all 100 are taken the file stays where it is.
                        For _Seq = 1 To 100
                            Dim _Str As String = (_Dt2IntTimeL(_NewDtTm1) \ 100).ToString("0000") & "_" & _Seq.ToString("000")
                            _Files = Directory.GetFiles(_Dir2, _Str & ".*")
                            If _Files.Length = 0 Then
                                File.Move(_FN, _Dir2 & "\" & _Str & _Ext)
                                Exit For
                            End If
                        Next
                    Next
                End If
            End If
            ' The schedule is reloaded before `_ItemSel` runs, so `_SelIdx` refers to the
            ' refreshed list.
            _ReadScd()
            _ItemSel(_SelIdx)
            _ReadMonth(False)
            _ModeReset()
            _Form_Base._Sts.Text = "データ更新終了"
            _Form_Base.Refresh()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
