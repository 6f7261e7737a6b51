' Template helpers for a SQLite database whose layout depends on _DBVer. Above 5 they use
' Japanese-named tables keyed by template number, and at 5 or below they use English-named tables
' keyed by the template's date. The entry selected in the options form's template combo box
' indexes the _Tmplt array, which supplies both keys. _DelTmpltDtl deletes a schedule row and
' removes the master once no schedule rows remain, _Make_TempltSub fills the schedule and memo
' list views, and the three clear routines reset the edit fields and button states. Every routine
' catches exceptions and hands them to _LogOut instead of rethrowing.
Imports System.Data.SQLite



Imports System.Net.Mail

Partial Module Module1

    '-----------------
    'データベース関連
    '-----------------

    '------------------
    'テンプレート関連
    '------------------

    Public Sub _DelTmpltDtl()
        Try
            ' Nothing is done while no database version is known (0) or the connection string is
            ' empty.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            ' The combo box index is used directly into _Tmplt, so with no selection there is no
            ' template to act on.
            If _Form_Opt._CbBx_TMst.SelectedIndex = -1 Then Exit Sub

            'テンプレートマスターのキーを確保
            With _Tmplt(_Form_Opt._CbBx_TMst.SelectedIndex)
                ' The time portion is dropped so the key compares as a calendar date against the
                ' older schema's YMD column.
                Dim _dt1 As Date = ._TmpltDt.Date

                Dim _no As Integer = ._TmpltNo
                ' With the start time held at 0, the deletes below remove only the schedule row
                ' whose start time is 0 for this template.
                Dim _hour As Integer = 0


                'テンプレートのスケジュールを削除
                Using _Scn As New SQLiteConnection(_DBStr)
                    Using _Cmd As New SQLiteCommand
                        _Scn.Open()
                        _Cmd.Connection = _Scn

                        ' The newer schema identifies a schedule row by template number plus start
                        ' time, while the older one uses the template date plus Time1.
                        If _DBVer > 5 Then

                            _Cmd.CommandText =
                            "Delete From 予定テンプレート " &
                            "Where テンプレートNo = @_no And 開始時刻 = @_tm"

                            _Cmd.Parameters.Add("@_no", System.Data.DbType.Int32).Value = _no
                            _Cmd.Parameters.Add("@_tm", System.Data.DbType.Int32).Value = _hour
                        Else
                            _Cmd.CommandText =
                            "Delete From TemplateData " &
                            "Where YMD = @_dt And Time1 = @_tm"

                            _Cmd.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _dt1
                            _Cmd.Parameters.Add("@_tm", System.Data.DbType.Int32).Value = _hour
                        End If

                        _Cmd.ExecuteNonQuery()

                        _Scn.Dispose()
                    End Using
                End Using


                'テンプレートのスケジュールを削除
                If _DBVer <= 5 Then
                    ' In the older schema, sub-action data sits in TemplateSA under the same date
                    ' and time key, so those rows are deleted as well and do not outlive their
                    ' schedule row.
                    Using _Scn As New SQLiteConnection(_DBStr)
                        Using _Cmd As New SQLiteCommand

                            _Scn.Open()
                            _Cmd.Connection = _Scn

                            _Cmd.CommandText =
                            "Delete From TemplateSA " &
                            "Where YMD = @_dt And Time1 = @_tm"

                            _Cmd.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _dt1
                            _Cmd.Parameters.Add("@_tm", System.Data.DbType.Int32).Value = _hour

                            _Cmd.ExecuteNonQuery()

                            _Scn.Dispose()
                        End Using
                    End Using

                End If

                ' Receives how many schedule rows remain for this template after the delete above.
                Dim _Lin As Integer = 0
                'テンプレートマスターおよび明細のレコードがなくなればマスターをけす
                Using _Scn As New SQLiteConnection(_DBStr)
                    Using _Cmd As New SQLiteCommand

                        _Scn.Open()
                        _Cmd.Connection = _Scn

                        If _DBVer > 5 Then

                            _Cmd.CommandText =
                            "Select Count(*) From 予定テンプレート " &
                            "Where テンプレートNo = @_no"

                            _Cmd.Parameters.Add("@_no", System.Data.DbType.Int32).Value =
                             _no
                        Else

                            _Cmd.CommandText =
                            "Select Count(*) From TemplateData " &
                            "Where YMD = @_dt"

                            _Cmd.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _dt1
                        End If

                        ' Count(*) comes back as a 64-bit value and CInt narrows it, and a result
                        ' of 0 is what triggers the master delete below.
                        _Lin = CInt(_Cmd.ExecuteScalar())

                        _Scn.Dispose()
                    End Using
                End Using

                ' The master survives while any schedule row remains. For example, a template with
                ' rows at 0000 and 0900 still counts 1 after the 0000 row is deleted, so its
                ' master is kept.
                If _Lin = 0 Then
                    'テンプレートマスターデータを削除
                    Using _Scn As New SQLiteConnection(_DBStr)
                        Using _Cmd As New SQLiteCommand
                            _Scn.Open()

                            _Cmd.Connection = _Scn

                            If _DBVer > 5 Then

                                _Cmd.CommandText =
                                "Delete From テンプレートマスター " &
                                "Where テンプレートNo = @_no"

                                _Cmd.Parameters.Add("@_no", System.Data.DbType.Int32).Value =
                                 _no
                            Else
                                ' In the older schema the master's TemplateID is matched against
                                ' the template date.
                                _Cmd.CommandText =
                                "Delete From Template " &
                                "Where TemplateID = @_dt"

                                _Cmd.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _dt1

                            End If
                            _Cmd.ExecuteNonQuery()

                            _Scn.Dispose()
                        End Using
                    End Using
                End If


                'テンプレートマスターおよび明細のレコードがなくなればマスターをけす
                If _DBVer <= 5 Then
                    ' This runs whenever the schema is 5 or below, independent of the count check,
                    ' and deletes every sub-action row for the template date.
                    Using _Scn As New SQLiteConnection(_DBStr)
                        Using _Cmd As New SQLiteCommand
                            _Scn.Open()

                            _Cmd.Connection = _Scn

                            _Cmd.CommandText =
                            "Delete From TemplateSA " &
                            "Where YMD = @_dt"

                            _Cmd.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _dt1

                            _Cmd.ExecuteNonQuery()

                            _Scn.Dispose()
                        End Using
                    End Using
                End If

            End With

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '''<summary>
    '''選択中のテンプレート明細を表示
    '''</summary>
    Public Sub _Make_TempltSub()

        ' One ListViewItem variable is reused, with a fresh item created for each row read.
        Dim _itm As ListViewItem

        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            If _Form_Opt._CbBx_TMst.SelectedIndex = -1 Then Exit Sub

            Dim _no As Integer

            '選択行
            With _Form_Opt._CbBx_TMst
                _no = .SelectedIndex
            End With

            If _no < 0 Then Exit Sub

            With _Tmplt(_no)
                ' The selected template's date and number are copied into module-level _TmpltDt
                ' and _SelTmplt, which serve as the query keys for both list fills below.
                _TmpltDt = ._TmpltDt
                _SelTmplt = ._TmpltNo

                ' The first four characters of the combo text are cut off for the name box. Text
                ' of exactly four characters gives an empty name, and shorter text throws, which
                ' is caught and logged before the lists are refilled.
                _Form_Opt._TB_Name_TMst.Text = _Form_Opt._CbBx_TMst.Text.Substring(4)

                If ._TmpltDft Then
                    _Form_Opt._ChkB_Dft_TMst.Checked = True
                Else
                    _Form_Opt._ChkB_Dft_TMst.Checked = False
                End If
            End With

            ' Both lists are emptied first so that switching templates does not append to the
            ' previous contents.
            _Form_Opt._LV_STmp.Items.Clear()
            _Form_Opt._LV_MTmp.Items.Clear()

            Using _Scn As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Scn.Open()
                    _Cmd.Connection = _Scn

                    ' Newer rows are ordered by start time, and older rows by date and Time1, so
                    ' the list reads chronologically.
                    If _DBVer > 5 Then

                        _Cmd.CommandText =
                        "Select * From 予定テンプレート " &
                        "Where テンプレートNo = @_no " &
                        "Order By 開始時刻"

                        _Cmd.Parameters.Add("@_no", System.Data.DbType.Int32).Value = _SelTmplt

                    Else

                        _Cmd.CommandText =
                        "Select * From TemplateData " &
                        "Where YMD = @_dt " &
                        "Order By YMD,Time1"

                        _Cmd.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _TmpltDt
                    End If

                    Dim _rec As Integer = -1

                    'レコード選択SQLの実行
                    Using _Rd As SQLiteDataReader = _Cmd.ExecuteReader()

                        Do While _Rd.Read()
                            With _Rd
                                _rec += 1

                                _itm = New ListViewItem

                                If _DBVer > 5 Then
                                    ' Columns are start time, start action, start data, notice,
                                    ' end time, end action, end data, item name, comment and
                                    ' template number. A start time of 930 shows as "0930".
                                    _itm.Text = _ChgInt(.Item("開始時刻")).ToString("0000")
                                    ' The stored action code is shown as its _ActL member name. A
                                    ' code with no matching member shows as the bare number.
                                    _itm.SubItems.Add([Enum].ToObject(GetType(_ActL), _ChgInt(.Item("開始時動作"))).ToString)

                                    ' When a notice time is set, the start-data column is left
                                    ' blank and only the notice value is shown.
                                    If _ChgInt(.Item("予告時間")) <> 0 Then
                                        _itm.SubItems.Add("")
                                    Else
                                        _itm.SubItems.Add(_ChgStr(.Item("開始時動作データ")))
                                    End If

                                    _itm.SubItems.Add(_ChgInt(.Item("予告時間")).ToString)
                                    _itm.SubItems.Add(_ChgInt(.Item("終了時刻")).ToString("0000"))
                                    _itm.SubItems.Add([Enum].ToObject(GetType(_ActL), _ChgInt(.Item("終了時動作"))).ToString)
                                    _itm.SubItems.Add(_ChgStr(.Item("終了時動作データ")))

                                    ' アイテムNo is a 1-based index into _Item, so 3 shows _Item(2)'s
                                    ' name. A value of 0 or beyond the list shows a blank.
                                    Dim _ix As Integer = _ChgInt(.Item("アイテムNo"))

                                    If _Item.Count > 0 AndAlso
                                                        _ix > 0 AndAlso
                                                        _ix <= _Item.Count Then
                                        _itm.SubItems.Add(_Item(_ix - 1)._ItemName)
                                    Else
                                        _itm.SubItems.Add("")
                                    End If
                                    _itm.SubItems.Add(_ChgStr(.Item("コメント")))
                                    _itm.SubItems.Add(_ChgInt(.Item("テンプレートNo")).ToString)

                                Else

                                    ' The older schema keeps times, item code and action codes in
                                    ' TemplateData, but the action data comes from TemplateSA rows
                                    ' read below.
                                    Dim _tim As Integer = _ChgInt(.Item("Time1"))
                                    Dim _tim2 As Integer = _ChgInt(.Item("Time2"))
                                    Dim _ixItm As Integer = _ChgInt(.Item("ItemCd"))
                                    Dim _actB As Integer = _ChgInt(.Item("BeginScd"))
                                    Dim _actE As Integer = _ChgInt(.Item("EndScd"))

                                    Dim _datB As String = ""
                                    Dim _datE As String = ""
                                    Dim _datN As Integer = 0

                                    _itm.Text = _tim.ToString("0000")

                                    '動作があるかを確認
                                    'ver4でSubActionを追加
                                    Using _ScnSB As New SQLiteConnection(_DBStr)
                                        Using _CmdSB As New SQLiteCommand
                                            _ScnSB.Open()
                                            _CmdSB.Connection = _ScnSB

                                            _CmdSB.CommandText =
                                            "Select * From TemplateSA " &
                                            "Where YMD = @_dt And Time1 = @_tm " &
                                            "Order By YMD,Time1,Begin_End"


                                            _CmdSB.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _TmpltDt
                                            _CmdSB.Parameters.Add("@_tm", System.Data.DbType.Int32).Value = _tim


                                            'レコード選択SQLの実行
                                            Using _RdSB As SQLiteDataReader = _CmdSB.ExecuteReader()

                                                While _RdSB.Read
                                                    With _RdSB
                                                        ' Begin_End 1 marks start-action data and any other
                                                        ' value marks end-action data. When the start action
                                                        ' code is 6, the data is parsed as a number into
                                                        ' _datN. For example, ActData "15" shows 15 in the
                                                        ' notice column and leaves start data blank.
                                                        If _ChgInt(.Item("Begin_End")) = 1 Then
                                                            If _actB = 6 Then
                                                                _datN = _ChgInt((_ChgStr(.Item("ActData"))))
                                                            Else
                                                                _datB = _ChgStr(.Item("ActData"))
                                                            End If
                                                        Else
                                                            _datE = _ChgStr(.Item("ActData"))
                                                        End If
                                                    End With
                                                End While
                                            End Using
                                        End Using
                                    End Using

                                    _itm.SubItems.Add([Enum].ToObject(GetType(_ActL), _actB).ToString)
                                    _itm.SubItems.Add(_datB)
                                    ' _datN fills the column that the newer branch uses for notice
                                    ' time, and it stays 0 unless the start action is 6.
                                    _itm.SubItems.Add(_datN.ToString)
                                    _itm.SubItems.Add(_tim2.ToString("0000"))
                                    _itm.SubItems.Add([Enum].ToObject(GetType(_ActL), _actE).ToString)
                                    _itm.SubItems.Add(_datE)

                                    ' Unlike the newer branch, an out-of-range item code is shown
                                    ' as the raw number, so ItemCd 0 displays "0".
                                    If _ixItm > 0 AndAlso _ixItm - 1 < _Item.Count Then
                                        _itm.SubItems.Add(_Item(_ixItm - 1)._ItemName)
                                    Else
                                        _itm.SubItems.Add(_ixItm.ToString)
                                    End If

                                    _itm.SubItems.Add(_ChgStr(.Item("Remark")))

                                    ' The older schema has no template number, so that column is
                                    ' left blank to keep the column count equal to the newer
                                    ' branch.
                                    _itm.SubItems.Add("")
                                End If

                                _Form_Opt._LV_STmp.Items.Add(_itm)

                            End With
                        Loop
                    End Using

                    _Scn.Dispose()

                End Using
            End Using

            ' A width of -2 sizes each of the first nine columns to fit both its header and its
            ' widest content.
            _Form_Opt._LV_STmp.Columns(0).Width = -2
            _Form_Opt._LV_STmp.Columns(1).Width = -2
            _Form_Opt._LV_STmp.Columns(2).Width = -2
            _Form_Opt._LV_STmp.Columns(3).Width = -2
            _Form_Opt._LV_STmp.Columns(4).Width = -2
            _Form_Opt._LV_STmp.Columns(5).Width = -2
            _Form_Opt._LV_STmp.Columns(6).Width = -2
            _Form_Opt._LV_STmp.Columns(7).Width = -2
            _Form_Opt._LV_STmp.Columns(8).Width = -2

            ' A second query fills the memo list for the same template key.
            Using _Scn As New SQLiteConnection(_DBStr)
                Using _Cmd As New SQLiteCommand
                    _Scn.Open()
                    _Cmd.Connection = _Scn

                    If _DBVer > 5 Then
                        _Cmd.CommandText =
                            "Select * From メモテンプレート " &
                            "Where テンプレートNo = @_no " &
                            "Order By メモNo"
                        _Cmd.Parameters.Add("@_no", System.Data.DbType.Int32).Value = _SelTmplt

                    Else

                        _Cmd.CommandText =
                            "Select * From TemplateData2 " &
                            "Where YMD = @_dt " &
                            "Order By RqsDt"
                        _Cmd.Parameters.Add("@_dt", System.Data.DbType.Date).Value = _TmpltDt
                    End If

                    Dim _rec As Integer = -1

                    'レコード選択SQLの実行
                    Using _Rd As SQLiteDataReader = _Cmd.ExecuteReader()

                        Do While _Rd.Read()
                            With _Rd
                                _rec += 1

                                _itm = New ListViewItem

                                If _DBVer > 5 Then

                                    ' The newer schema shows the stored memo number, while the
                                    ' older branch below shows the zero-based read position (0, 1,
                                    ' 2…).
                                    _itm.Text = _ChgInt(.Item("メモNo")).ToString
                                    _itm.SubItems.Add(_ChgStr(.Item("メモ")))
                                    _itm.SubItems.Add(_ChgStr(.Item("データ")))

                                Else
                                    _itm.Text = _rec.ToString
                                    _itm.SubItems.Add(_ChgStr(.Item("Remark")))
                                    ' RqsDt goes through CDate. A NULL value throws, so the fill
                                    ' stops at that row and the error is logged with the earlier
                                    ' rows already listed.
                                    _itm.SubItems.Add(CDate(.Item("RqsDt")).ToString("yyyy/MM/dd"))
                                End If

                                _Form_Opt._LV_MTmp.Items.Add(_itm)

                            End With
                        Loop
                    End Using

                    _Scn.Dispose()

                End Using
            End Using

            ' Only the first two memo columns are auto-sized.
            _Form_Opt._LV_MTmp.Columns(0).Width = -2
            _Form_Opt._LV_MTmp.Columns(1).Width = -2

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    '''<summary>
    '''テンプレート項目をクリア
    '''</summary>
    Sub _ClrTmpltMst()
        Try
            'ボタンなど
            _Form_Opt._CbBx_TMst.SelectedIndex = -1
            ' Clearing the selection and name box leaves the form ready for a new template entry.
            _Form_Opt._TB_Name_TMst.Text = ""
            _Form_Opt._ChkB_Dft_TMst.Checked = False

            ' With nothing selected, only Add is usable, since Update and Delete need an existing
            ' template.
            _Form_Opt._B_Add_TMst.Enabled = True
            _Form_Opt._B_Upd_TMst.Enabled = False
            _Form_Opt._B_Del_TMst.Enabled = False

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '''<summary>
    '''テンプレート明細項目をクリア
    '''</summary>
    Sub _ClrTmpltDtlScd()
        Try
            ' Both start and end time controls return to 0.
            _Form_Opt._UD_StartTime_STmp.IntTime = 0
            _Form_Opt._UD_EndTime_STmp.IntTime = 0
            ' Index 0 selects each combo's first entry. If a combo is empty, this throws, and the
            ' fields after it are left unreset when the error is logged.
            _Form_Opt._CbBx_Item_STmp.SelectedIndex = 0
            _Form_Opt._CbBx_BgnAct_STmp.SelectedIndex = 0
            _Form_Opt._TB_BgnData_STmp.Text = ""
            _Form_Opt._UD_Notice_STmp.Value = 0
            _Form_Opt._CbBx_EndAct_STmp.SelectedIndex = 0
            _Form_Opt._TB_EndData_STmp.Text = ""
            _Form_Opt._TB_Comment_STmp.Text = ""
            _Form_Opt._TB_No_STmp.Text = ""

            ' As with the master fields, only Add stays enabled until a schedule row is chosen
            ' again.
            _Form_Opt._B_Add_STmp.Enabled = True
            _Form_Opt._B_Upd_STmp.Enabled = False
            _Form_Opt._B_Del_STmp.Enabled = False

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '''<summary>
    '''テンプレート明細項目をクリア
    '''</summary>
    Sub _ClrTmpltDtlMemo()
        Try
            ' Only the memo text is reset, since the memo editor has no other fields here.
            _Form_Opt._TB_Memo_MTmp.Text = ""

            ' Update and Delete are disabled until a memo row is selected again.
            _Form_Opt._B_Add_MTmp.Enabled = True
            _Form_Opt._B_Upd_MTmp.Enabled = False
            _Form_Opt._B_Del_MTmp.Enabled = False

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub


End Module
