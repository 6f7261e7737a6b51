' Manages schedule templates in a SQLite database that has two schemas, chosen by _DBVer. Above 5,
' the tables have Japanese names and are keyed by an integer template number. At 5 or below, the
' tables have English names and are keyed by a date. _AddTmplt takes the schedule rows, memo rows
' and, on version 5, special-action rows of the day _SelDt, copies them into template tables and
' then writes a master row; _UpdTmplt renames a template and moves the default flag; _DelTmplt
' removes a master row and its detail rows. _CntTmplt refreshes the shared _TmpltCnt, from which
' _AddTmplt derives the next key, and every statement runs on its own short-lived connection, with
' errors passed to _LogOut instead of raised.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Data.SQLite
Imports System.Runtime.InteropServices

Partial Module Module1

    ''' <summary>
    ''' Sets _TmpltCnt from the database. On the newer schema it holds the highest template number
    ''' found, or -1 when the master table is empty, so numbers 0, 1 and 3 give 3. On the older
    ''' schema it is the plain row count of Template, so three rows give 3. On the newer schema
    ''' _AddTmplt uses this value plus 1 as the next number, which stays unused even when the
    ''' existing numbers have gaps.
    ''' </summary>
    Public Sub _CntTmplt()

        Dim w_cnt As Integer

        Try
            ' Does nothing unless a schema version is known and a connection string is set;
            ' _TmpltCnt then keeps whatever value it had before.
            If _DBVer <> 0 AndAlso _DBStr <> "" Then
            Else
                Exit Sub
            End If
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn

                    If _DBVer > 5 Then

                        _TmpltCnt = -1
                        TmpsCmnd.CommandText = "Select * From テンプレートマスター Order By テンプレートNo"
                        Using TmpDR As SQLiteDataReader = TmpsCmnd.ExecuteReader
                            While TmpDR.Read
                                With TmpDR
                                    ' The running maximum gives the right result whatever order
                                    ' the rows arrive in; the Order By is not what it relies on.
                                    w_cnt = _ChgInt(!テンプレートNo)
                                    If w_cnt > _TmpltCnt Then _TmpltCnt = w_cnt
                                End With
                            End While
                        End Using
                    Else
                        ' The older schema is counted rather than maximised, so an empty Template
                        ' table leaves 0.
                        _TmpltCnt = 0
                        TmpsCmnd.CommandText = "Select * From Template Order By TemplateID"
                        Using TmpDR2 As SQLiteDataReader = TmpsCmnd.ExecuteReader
                            While TmpDR2.Read
                                With TmpDR2
                                    _TmpltCnt += 1
                                End With
                            End While
                        End Using
                    End If
                    TmpCn.Dispose()
                End Using
            End Using

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the day selected in _SelDt into a new template named by the user. The key (number or
    ''' date) is derived first, the detail rows are inserted next, and the master row is written
    ''' last. No transaction spans these inserts, so a failure part way leaves the rows already
    ''' inserted, and the exception is only logged.
    ''' </summary>
    Public Sub _AddTmplt()

        Dim s As String
        Dim d As DateTime
        Dim f_d As Boolean

        Try
            If _DBVer <> 0 AndAlso _DBStr <> "" Then
            Else
                Exit Sub
            End If
            ' The suggested name uses _TmpltCnt as left by the last count, before the recount
            ' below; with templates 0 to 2 on the newer schema it proposes テンプレート4.
            s = InputBox("テンプレートの名前を入力して下さい", "テンプレート名", "テンプレート" & (_TmpltCnt + 2).ToString)
            ' An empty reply, which is also what a cancelled InputBox returns, stops before
            ' anything is written.
            If s = "" Then Exit Sub

            ' Recounts so that the new key comes from the current table contents and not from a
            ' stale value.
            _CntTmplt()

            ' Only the first template is marked as the default: a count of 0 on version 5, or no
            ' template number yet (-1) above it.
            If (_DBVer > 5 AndAlso _TmpltCnt = -1) OrElse (_DBVer <= 5 AndAlso _TmpltCnt = 0) Then
                ' On version 5 the template key is a date, and the first template gets 1900-01-01.
                ' Below version 5 d is not assigned and keeps its default value.
                If _DBVer = 5 Then d = DateValue("1900/1/1")
                f_d = True
            Else
                ' Each later version 5 template is keyed one day after the date held in _Tmplt at
                ' index _TmpltCnt - 1, so 1900-01-03 gives 1900-01-04.
                If _DBVer = 5 Then d = DateAdd(DateInterval.Day, 1, _Tmplt(_TmpltCnt - 1)._TmpltDt)
                f_d = False
            End If
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn
                    If _DBVer > 5 Then
                        ' SQLite's Date() yields YYYY-MM-DD text, so the day is passed as a string
                        ' formatted the same way to get an exact text match on the alias 開始日.
                        TmpsCmnd.CommandText = "Select *,Date(開始日時) As 開始日 From 予定データ Where 開始日 = @_dt Order By 開始日時"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.String).Value = _SelDt.Date.ToString("yyyy-MM-dd")
                        ' The rows go into the module-level _WkDS so the loop below can read them
                        ' after this connection closes; _WkDS is replaced again later for the memo
                        ' rows.
                        _WkDS = New DataSet("予定データ")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = TmpsCmnd
                        _WkDA.Fill(_WkDS, "予定データ")
                    Else
                        ' data dim & get
                        TmpsCmnd.CommandText = "Select * From ScheData Where YMD = @_dt Order By Time1"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt.Date
                        _WkDS = New DataSet("ScheData")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = TmpsCmnd
                        _WkDA.Fill(_WkDS, "ScheData")
                    End If
                    TmpCn.Dispose()
                End Using
            End Using

            'add template data pre-insert
            For cnt As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                ' Each schedule row of the day becomes one template row, inserted on its own
                ' connection; a day with no rows gives a template with no entries, but the master
                ' row is still written.
                With _WkDS.Tables(0).Rows(cnt)
                    Using TmpCn As New SQLiteConnection(_DBStr)
                        Using TmpsCmnd As New SQLiteCommand

                            TmpCn.Open()
                            TmpsCmnd.Connection = TmpCn
                            If _DBVer > 5 Then
                                TmpsCmnd.CommandText = "Insert Into 予定テンプレート (テンプレートNo,開始時刻,終了時刻,アイテムNo,開始時動作,開始時動作データ,予告時間,終了時動作,終了時動作データ,コメント) " & _
                                               "Values(@_no,@_tm1,@_tm2,@_item,@_bgn,@_bgndata,@_ntim,@_end,@_enddata,@_cmnt)"
                                ' Every detail row of this template gets number _TmpltCnt + 1, the
                                ' same value the master row receives at the end.
                                TmpsCmnd.Parameters.Add("@_no", DbType.Int32).Value = _TmpltCnt + 1
                                ' Integer division by 100 drops the two lowest decimal digits of
                                ' the converted time, so 123045 becomes 1230.
                                TmpsCmnd.Parameters.Add("@_tm1", DbType.Int32).Value = _Dt2IntTimeL(!開始日時) \ 100
                                TmpsCmnd.Parameters.Add("@_tm2", DbType.Int32).Value = _Dt2IntTimeL(!終了日時) \ 100
                                TmpsCmnd.Parameters.Add("@_item", DbType.Int32).Value = _ChgInt(!アイテムNo)
                                TmpsCmnd.Parameters.Add("@_bgn", DbType.Int32).Value = _ChgInt(!開始時動作)
                                TmpsCmnd.Parameters.Add("@_bgndata", DbType.String).Value = _ChgStr(!開始時動作データ)
                                TmpsCmnd.Parameters.Add("@_ntim", DbType.Int32).Value = _ChgInt(!予告時間)
                                TmpsCmnd.Parameters.Add("@_end", DbType.Int32).Value = _ChgInt(!終了時動作)
                                TmpsCmnd.Parameters.Add("@_enddata", DbType.String).Value = _ChgStr(!終了時動作データ)
                                TmpsCmnd.Parameters.Add("@_cmnt", DbType.String).Value = _ChgStr(!コメント)

                            Else
                                TmpsCmnd.CommandText = "Insert Into TemplateData (YMD,Time1,Time2,Itemcd,BeginScd,EndScd,Remark) " & _
                                               "Values(@_dt,@_tm1,@_tm2,@_item,@_bgn,@_end,@_cmnt)"
                                ' The older schema has no template number; the date d is what ties
                                ' these rows to the master row.
                                TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = d.Date
                                TmpsCmnd.Parameters.Add("@_tm1", DbType.Int32).Value = _ChgInt(!Time1)
                                TmpsCmnd.Parameters.Add("@_tm2", DbType.Int32).Value = _ChgInt(!Time2)
                                TmpsCmnd.Parameters.Add("@_item", DbType.Int32).Value = _ChgInt(!ItemCd)
                                TmpsCmnd.Parameters.Add("@_bgn", DbType.Int32).Value = _ChgInt(!BeginScd)
                                TmpsCmnd.Parameters.Add("@_end", DbType.Int32).Value = _ChgInt(!EndScd)
                                TmpsCmnd.Parameters.Add("@_cmnt", DbType.String).Value = _ChgStr(!Remark)
                            End If
                            TmpsCmnd.ExecuteNonQuery()
                            TmpCn.Dispose()
                        End Using
                    End Using
                End With
            Next

            ' add to template memo data
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn

                    If _DBVer > 5 Then
                        TmpsCmnd.CommandText = "Select * From メモデータ Where 開始日 = @_dt Order By メモNo"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt.Date
                        _WkDS = New DataSet("メモデータ")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = TmpsCmnd
                        _WkDA.Fill(_WkDS, "メモデータ")
                    Else
                        TmpsCmnd.CommandText = "Select * From ScheData2 Where YMD = @_dt Order By RqsDt"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt.Date
                        _WkDS = New DataSet("ScheData2")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = TmpsCmnd
                        _WkDA.Fill(_WkDS, "ScheData2")
                    End If
                    TmpCn.Dispose()
                End Using
            End Using

            ' Memo rows are copied the same way. On the newer schema they are keyed by the new
            ' number and keep their memo number. On the older schema they are keyed by date d and
            ' keep their original request date.
            For cnt As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                With _WkDS.Tables(0).Rows(cnt)

                    Using TmpCn As New SQLiteConnection(_DBStr)
                        Using TmpsCmnd As New SQLiteCommand

                            TmpCn.Open()
                            TmpsCmnd.Connection = TmpCn

                            If _DBVer > 5 Then
                                TmpsCmnd.CommandText = "Insert Into メモテンプレート (テンプレートNo,メモNo,メモ,データ) Values(@_tno,@_mno,@_memo,@_data)"
                                TmpsCmnd.Parameters.Add("@_tno", DbType.Int32).Value = _TmpltCnt + 1
                                TmpsCmnd.Parameters.Add("@_mno", DbType.Int32).Value = _ChgInt(!メモNo)
                                TmpsCmnd.Parameters.Add("@_memo", DbType.String).Value = _ChgStr(!メモ)
                                TmpsCmnd.Parameters.Add("@_data", DbType.String).Value = _ChgStr(!データ)
                            Else
                                TmpsCmnd.CommandText = "Insert Into TemplateData2 (YMD,Remark,RqsDt) Values(@_dt,@_memo,@_dt2)"
                                TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = d.Date
                                TmpsCmnd.Parameters.Add("@_memo", DbType.String).Value = _ChgStr(!Remark)
                                ' CDate throws on a null or unconvertible RqsDt, which ends the
                                ' copy at that row and leaves the earlier inserts in place.
                                TmpsCmnd.Parameters.Add("@_dt2", DbType.Date).Value = CDate(!RqsDt).Date
                            End If
                            TmpsCmnd.ExecuteNonQuery()
                            TmpCn.Dispose()

                        End Using
                    End Using

                End With
            Next

            ' add template special data pre-insert
            If _DBVer = 5 Then
                ' Special actions are copied into TemplateSA under the same date d as the other
                ' older-schema rows, and only on version 5.
                Using TmpCn As New SQLiteConnection(_DBStr)
                    Using TmpsCmnd As New SQLiteCommand

                        TmpCn.Open()
                        TmpsCmnd.Connection = TmpCn
                        TmpsCmnd.CommandText = "Select * From SpecialAction Where YMD = @_dt Order By Time1"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _SelDt.Date
                        _WkDS = New DataSet("SpecialAction")
                        _WkDA = New SQLiteDataAdapter
                        _WkDA.SelectCommand = TmpsCmnd
                        _WkDA.Fill(_WkDS, "SpecialAction")
                        TmpCn.Dispose()
                    End Using
                End Using

                For cnt As Integer = 0 To _WkDS.Tables(0).Rows.Count - 1
                    With _WkDS.Tables(0).Rows(cnt)

                        Using TmpCn As New SQLiteConnection(_DBStr)
                            Using TmpsCmnd As New SQLiteCommand

                                TmpCn.Open()
                                TmpsCmnd.Connection = TmpCn
                                TmpsCmnd.CommandText = "Insert Into TemplateSA (YMD,Time1,Begin_End,ActData) " & _
                                               "Values(@_dt,@_tm1,@_b_e,@_data)"
                                TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = d.Date
                                TmpsCmnd.Parameters.Add("@_tm1", DbType.Int32).Value = _ChgInt(!Time1)
                                TmpsCmnd.Parameters.Add("@_b_e", DbType.Int32).Value = _ChgInt(!Begin_End)
                                TmpsCmnd.Parameters.Add("@_data", DbType.String).Value = _ChgStr(!ActData)
                                TmpsCmnd.ExecuteNonQuery()
                                TmpCn.Dispose()
                            End Using
                        End Using

                    End With
                Next
            End If

            ' add master
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn
                    If _DBVer > 5 Then
                        ' The master row carries the default flag decided above. On the newer
                        ' schema its number matches the detail rows; on the older schema its
                        ' TemplateID is the date d.
                        TmpsCmnd.CommandText = "Insert Into テンプレートマスター (テンプレートNo,省略時,テンプレート名) " & _
                                       "Values(@_no,@_dft,@_nam)"
                        TmpsCmnd.Parameters.Add("@_no", DbType.Int32).Value = _TmpltCnt + 1
                        TmpsCmnd.Parameters.Add("@_dft", DbType.Boolean).Value = f_d
                        TmpsCmnd.Parameters.Add("@_nam", DbType.String).Value = s
                    Else
                        TmpsCmnd.CommandText = "Insert Into Template (TemplateID,TemplateDefault,TemplateName) " & _
                                       "Values(@_dt,@_dft,@_nam)"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = d.Date
                        TmpsCmnd.Parameters.Add("@_dft", DbType.Boolean).Value = f_d
                        TmpsCmnd.Parameters.Add("@_nam", DbType.String).Value = s
                    End If
                    TmpsCmnd.ExecuteNonQuery()
                    TmpCn.Dispose()
                End Using
            End Using

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the name and default flag edited on the options form for the template picked in
    ''' _CbBx_TMst. The combo's position indexes _Tmplt to give that template's number (newer
    ''' schema) or date (older schema).
    ''' </summary>
    Public Sub _UpdTmplt()

        Dim d As Date
        Dim n As Integer
        Dim f_d As Boolean

        Try
            If _DBVer <> 0 AndAlso _DBStr <> "" Then
            Else
                Exit Sub
            End If
            d = _Tmplt(_Form_Opt._CbBx_TMst.SelectedIndex)._TmpltDt
            n = _Tmplt(_Form_Opt._CbBx_TMst.SelectedIndex)._TmpltNo

            ' When the box is checked, every existing default is cleared first, so that after the
            ' update below only this template carries the flag; when it is unchecked, other
            ' defaults are left as they are.
            If _Form_Opt._ChkB_Dft_TMst.Checked Then
                Using TmpCn As New SQLiteConnection(_DBStr)
                    Using TmpsCmnd As New SQLiteCommand

                        TmpCn.Open()
                        TmpsCmnd.Connection = TmpCn

                        If _DBVer > 5 Then
                            TmpsCmnd.CommandText = "Update テンプレートマスター Set 省略時 = 0 Where 省略時 = 1"
                        Else
                            TmpsCmnd.CommandText = "Update Template Set TemplateDefault=0 Where TemplateDefault=1"
                        End If
                        TmpsCmnd.ExecuteNonQuery()
                        TmpCn.Dispose()
                    End Using
                End Using
            End If

            If _Form_Opt._ChkB_Dft_TMst.Checked Then
                f_d = True
            Else
                f_d = False
            End If
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn
                    If _DBVer > 5 Then
                        TmpsCmnd.CommandText = "Update テンプレートマスター  Set 省略時 = @_dft,テンプレート名 = @_nam Where テンプレートNo = @_no"
                        TmpsCmnd.Parameters.Add("@_dft", DbType.Boolean).Value = f_d
                        ' Surrounding spaces are trimmed from the name before it is stored.
                        TmpsCmnd.Parameters.Add("@_nam", DbType.String).Value = Trim(_Form_Opt._TB_Name_TMst.Text)
                        TmpsCmnd.Parameters.Add("@_no", DbType.Int32).Value = n
                    Else
                        TmpsCmnd.CommandText = "Update Template Set TemplateDefault = @_dft,TemplateName = @_nam Where TemplateID = @_id"
                        TmpsCmnd.Parameters.Add("@_dft", DbType.Boolean).Value = f_d
                        TmpsCmnd.Parameters.Add("@_nam", DbType.String).Value = Trim(_Form_Opt._TB_Name_TMst.Text)
                        ' The older schema finds the master row by its date key rather than by a
                        ' number.
                        TmpsCmnd.Parameters.Add("@_id", DbType.Date).Value = d
                    End If
                    TmpsCmnd.ExecuteNonQuery()
                    TmpCn.Dispose()
                End Using
            End Using

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the template picked in _CbBx_TMst: its master row first, then its schedule rows and
    ''' memo rows, and on version 5 or below its special-action rows. Each delete runs on its own
    ''' connection, so a failure after the first delete leaves the remaining rows in place.
    ''' </summary>
    Public Sub _DelTmplt()

        Dim n As Integer

        Try
            If _DBVer <> 0 AndAlso _DBStr <> "" Then
            Else
                Exit Sub
            End If
            ' With no selection there is nothing to delete, and this check has to come before
            ' _Tmplt is indexed below.
            If _Form_Opt._CbBx_TMst.SelectedIndex = -1 Then Exit Sub

            n = _Tmplt(_Form_Opt._CbBx_TMst.SelectedIndex)._TmpltNo

            ' del master
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn
                    If _DBVer > 5 Then
                        TmpsCmnd.CommandText = "Delete From テンプレートマスター Where テンプレートNo = @_no"
                        TmpsCmnd.Parameters.Add("@_no", DbType.Int32).Value = n
                    Else
                        TmpsCmnd.CommandText = "Delete From Template Where TemplateID = @_dt"
                        ' The older-schema deletes are keyed by the module-level _TmpltDt, not by
                        ' the selected entry's date that _UpdTmplt uses, so _TmpltDt has to hold
                        ' the picked template's date before this runs.
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt
                    End If
                    TmpsCmnd.ExecuteNonQuery()
                    TmpCn.Dispose()
                End Using
            End Using

            ' del template data
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn
                    If _DBVer > 5 Then
                        TmpsCmnd.CommandText = "Delete From 予定テンプレート Where テンプレートNo = @_no"
                        TmpsCmnd.Parameters.Add("@_no", DbType.Int32).Value = n
                    Else
                        TmpsCmnd.CommandText = "Delete From TemplateData Where YMD = @_dt"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt
                    End If
                    TmpsCmnd.ExecuteNonQuery()
                    TmpCn.Dispose()
                End Using
            End Using

            ' del template memo data
            Using TmpCn As New SQLiteConnection(_DBStr)
                Using TmpsCmnd As New SQLiteCommand

                    TmpCn.Open()
                    TmpsCmnd.Connection = TmpCn

                    If _DBVer > 5 Then
                        TmpsCmnd.CommandText = "Delete From メモテンプレート Where テンプレートNo = @_no"
                        TmpsCmnd.Parameters.Add("@_no", DbType.Int32).Value = n
                    Else
                        TmpsCmnd.CommandText = "Delete From TemplateData2 Where YMD = @_dt"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt
                    End If
                    TmpsCmnd.ExecuteNonQuery()
                    TmpCn.Dispose()
                End Using
            End Using

            ' del special template data
            If _DBVer <= 5 Then
                ' On the older schema, TemplateSA rows for that date are removed as well; the
                ' newer schema has no matching step here.
                Using TmpCn As New SQLiteConnection(_DBStr)
                    Using TmpsCmnd As New SQLiteCommand

                        TmpCn.Open()
                        TmpsCmnd.Connection = TmpCn
                        TmpsCmnd.CommandText = "Delete From TemplateSA Where YMD = @_dt"
                        TmpsCmnd.Parameters.Add("@_dt", DbType.Date).Value = _TmpltDt
                        TmpsCmnd.ExecuteNonQuery()
                        TmpCn.Dispose()
                    End Using
                End Using
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
End Module
