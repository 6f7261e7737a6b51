' Searches schedule and memo records in a SQLite database and lists the matches in a list view.
' The search handler builds each SELECT as text, one condition at a time, and uses the flag Bl to
' record whether a condition has already been written, so the next one is joined with And or Or.
' _DBVer chooses between Japanese-named tables and columns (above 5) and older English-named ones.
' Schedule rows are read first; memo rows are appended after them only when search words are
' given. Clicking a result moves the calendar selection to that row's date, and the checkbox
' handlers keep the filter controls enabled in step with each other.
Imports System.Data.SQLite

Public Class Form_Srch
    ''' <summary>
    ''' Fills the item combo with the first _VldItemCnt names of _Item, in order, so combo index i
    ''' matches _Item(i). Both date pickers start at today, stored as an eight-digit yyyyMMdd
    ''' integer.
    ''' </summary>
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If _VldItemCnt >= 1 Then
                For i = 0 To _VldItemCnt - 1
                    Me._CbB_Item.Items.Add(_Item(i)._ItemName)
                Next
            End If
            Me._UD_Start.Value = CInt(Today.ToString("yyyyMMdd"))
            Me._UD_End.Value = CInt(Today.ToString("yyyyMMdd"))
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Private Sub _B_SchStr_Click(sender As Object, e As EventArgs) Handles _B_SchStr.Click
        Try
            Dim Bl As Boolean = False
            ' Nothing is searched unless there is a period filter, an item filter or non-blank
            ' text.
            If Not Me._CkB_Bit.Checked AndAlso _
               Not Me._CkB_Item.Checked AndAlso _
               Trim(Me._T_SchWd.Text) = "" Then Exit Sub
            'コメント、メモの何れか

            Me._LV.Items.Clear()
            'コメント/メモ

            Dim ss As String = Me._T_SchWd.Text
            ' Words are split on single spaces only, so repeated spaces give empty entries; the
            ' loops below skip them with Trim.
            Dim wd() As String = ss.Split(" "c)

            Dim SelectStr As String
            Dim PrmNo As Integer = 0
            Bl = False
            Dim Con As SQLiteConnection = New SQLiteConnection(_DBStr)
            Dim sr As String

            ' The schedule query always gets a date condition below, so its WHERE clause is never
            ' left empty.
            Using Con
                Using Cmd As New SQLiteCommand
                    Con.Open()
                    Cmd.Connection = Con
                    If _DBVer > 5 Then
                        SelectStr = "Select * From 予定データ Where"
                    Else
                        SelectStr = "Select * From ScheData Where"
                    End If

                    '------------------------------------------------------
                    'コメント内に文字列を含む
                    If Trim(Me._T_SchWd.Text) <> "" Then
                        SelectStr = SelectStr & "("
                        ' A word joins the previous one with Or, or with And if it starts with
                        ' "+". The "+" is stripped only from words after the first. For example,
                        ' "apple +pie cake" gives "(コメント Like @Wd0 And コメント Like @Wd1 Or コメント Like
                        ' @Wd2)" with the values "%apple%", "%pie%" and "%cake%".
                        For Each sr In wd
                            If Trim(sr) <> "" Then
                                If Bl Then
                                    If sr.StartsWith("+") Then
                                        SelectStr = SelectStr & " And"
                                        sr = sr.Remove(0, 1)
                                    Else
                                        SelectStr = SelectStr & " Or"
                                    End If
                                End If
                                If _DBVer > 5 Then
                                    SelectStr = SelectStr & " コメント Like @Wd" & PrmNo.ToString
                                Else
                                    SelectStr = SelectStr & " Remark Like @Wd" & PrmNo.ToString
                                End If
                                Cmd.Parameters.AddWithValue("@Wd" & PrmNo.ToString, "%" & sr & "%")
                                PrmNo += 1
                                Bl = True
                            End If
                        Next
                        SelectStr = SelectStr & ")"
                    End If

                    'WHERE句
                    '------------------------------------------------------
                    'amd 2016/03/30
                    'Elseで0件と案内された場合の対策
                    If Me._CkB_Bit.Checked AndAlso Me._UD_Start.Value <= Me._UD_End.Value Then
                        If Bl Then SelectStr = SelectStr & " And"
                        Bl = True
                        If _DBVer > 5 Then
                            ' In the new schema a row matches when its span overlaps the period:
                            ' it ends on or after the start day and begins on or before the end
                            ' day. Multi-day entries therefore appear even if they start before
                            ' the period.
                            SelectStr = SelectStr & _
                             " 終了日時 >= '" & Me._UD_Start.IntDate.ToString("0000-00-00") & "' And " & _
                             "date(開始日時) <= '" & Me._UD_End.IntDate.ToString("0000-00-00") & "'"
                        Else
                            SelectStr = SelectStr & _
                             " YMD >= '" & Me._UD_Start.IntDate.ToString("0000-00-00") & "' And " & _
                             "YMD <= '" & Me._UD_End.IntDate.ToString("0000-00-00") & "'"
                        End If
                    Else
                        ' This branch also runs when the period box is checked but the start is
                        ' after the end. The date filter then falls back to the broad start-date
                        ' condition.
                        If Bl Then SelectStr = SelectStr & " And"
                        Bl = True
                        If _DBVer > 5 Then
                            SelectStr = SelectStr & _
                             " 開始日時 >= '2000-01-01'"
                        Else
                            SelectStr = SelectStr & _
                             " YMD >= '2000-01-01'"
                        End If
                    End If
                    '------------------------------------------------------

                    'アイテム選択指定あり
                    If (Me._CkB_Item.Checked AndAlso Me._CbB_Item.SelectedItem IsNot Nothing) Then
                        If Bl Then SelectStr = SelectStr & " And"
                        Bl = True
                        ' The item number is SelectedIndex + 1, because the combo was filled from
                        ' _Item starting at index 0.
                        If _DBVer > 5 Then
                            SelectStr = SelectStr & _
                             " アイテムNo = " & (Me._CbB_Item.SelectedIndex + 1).ToString
                        Else
                            SelectStr = SelectStr & _
                             " ItemCd = " & (Me._CbB_Item.SelectedIndex + 1).ToString
                        End If
                    End If

                    '期間指定またはアイテム指定あり、コメント無し不可→コメント有りのみ
                    If (Me._CkB_Bit.Checked OrElse Me._CkB_Item.Checked) AndAlso
                        Not (Me._CkB_woCmt.Checked OrElse Trim(Me._T_SchWd.Text) <> "") _
                        Then
                        If Bl Then SelectStr = SelectStr & " And"
                        Bl = True
                        If _DBVer > 5 Then
                            SelectStr = SelectStr & " コメント <> ''"
                        Else
                            SelectStr = SelectStr & " Remark <> ''"
                        End If
                    End If

                    'Order By
                    If _DBVer > 5 Then
                        SelectStr = SelectStr & " Order By 開始日時,終了日時"
                    Else
                        SelectStr = SelectStr & " Order By YMD,Time1"
                    End If

                    'amd 2016/03/30
                    Cmd.CommandText = SelectStr
                    '--------------------------------------------

                    Using DR As SQLiteDataReader = Cmd.ExecuteReader
                        While DR.Read
                            ' New-schema rows hold real date-times. Old-schema times are integers,
                            ' so 930 with the format "00:00" shows as "09:30".
                            If _DBVer > 5 Then
                                '開始日時,終了日時 null不許容
                                Me._LV.Items.Add(New ListViewItem({CDate(DR("開始日時")).ToString("yyyy/MM/dd(ddd)"), _
                                                                   CDate(DR("開始日時")).ToString("HH:mm"), _
                                                                   CDate(DR("終了日時")).ToString("HH:mm"), _
                                                                   DR("コメント").ToString}))
                            Else
                                Me._LV.Items.Add(New ListViewItem({CDate(DR("YMD")).ToString("yyyy/MM/dd(ddd)"), _
                                                                   CInt(DR("Time1")).ToString("00:00"), _
                                                                   CInt(DR("Time2")).ToString("00:00"), _
                                                                   DR("Remark").ToString}))
                            End If
                        End While
                    End Using

                End Using
            End Using

            ' Memo rows are searched only when there are words, and they are added after the
            ' schedule rows. PrmNo is not reset, so with three words the memo parameters are @Wd3
            ' to @Wd5. Because each command has its own parameter list, these names are valid.
            If Trim(Me._T_SchWd.Text) <> "" Then
                Bl = False
                'ユーザー入力文字列検索 メモ
                Dim CBfr As SQLiteConnection = New SQLiteConnection(_DBStr)

                Using CBfr
                    Using CmdBfr As New SQLiteCommand
                        CBfr.Open()
                        CmdBfr.Connection = CBfr
                        If _DBVer > 5 Then
                            SelectStr = "Select * From メモデータ Where"
                        Else
                            SelectStr = "Select * From ScheData2 Where"
                        End If

                        '------------------------------------------------------
                        'メモ内に文字列を含む
                        'Copy From ↓↓
                        SelectStr = SelectStr & "("
                        For Each sr In wd
                            If Trim(sr) <> "" Then
                                If Bl Then
                                    If sr.StartsWith("+") Then
                                        SelectStr = SelectStr & " And"
                                        sr = sr.Remove(0, 1)
                                    Else
                                        SelectStr = SelectStr & " Or"
                                    End If
                                End If
                                If _DBVer > 5 Then
                                    SelectStr = SelectStr & " メモ Like @Wd" & PrmNo.ToString
                                Else
                                    SelectStr = SelectStr & " Remark Like @Wd" & PrmNo.ToString
                                End If
                                CmdBfr.Parameters.AddWithValue("@Wd" & PrmNo.ToString, "%" & sr & "%")
                                PrmNo += 1
                                Bl = True
                            End If
                        Next
                        SelectStr = SelectStr & ")"
                        'Copy ↑↑

                        'amd 2016/03/30
                        'Elseで0件と案内された場合の対策
                        If Me._CkB_Bit.Checked AndAlso Me._UD_End.Value >= Me._UD_Start.Value Then
                            If Bl Then SelectStr = SelectStr & " And"
                            Bl = True
                            If _DBVer > 5 Then
                                ' The memo span overlap uses the day columns 開始日 and 終了日, in the
                                ' same way as the schedule query.
                                SelectStr = SelectStr & _
                                                                            " 終了日 >= '" + Me._UD_Start.IntDate.ToString("0000-00-00") + "' And " &
                                                                            "date(開始日) <= '" + Me._UD_End.IntDate.ToString("0000-00-00") + "'"
                            Else
                                SelectStr = SelectStr & _
                                                                            " YMD >= '" + Me._UD_Start.IntDate.ToString("0000-00-00") + "' And " &
                                                                            "YMD <= '" + Me._UD_End.IntDate.ToString("0000-00-00") + "'"
                            End If
                        End If

                        'Order By
                        If _DBVer > 5 Then
                            SelectStr = SelectStr & " Order By 開始日,メモNo"
                        Else
                            SelectStr = SelectStr & " Order By YMD,RqsDt"
                        End If

                        'amd 2016/03/30
                        CmdBfr.CommandText = SelectStr
                        '--------------------------------------------

                        Using DRM As SQLiteDataReader = CmdBfr.ExecuteReader
                            While DRM.Read
                                If _DBVer > 5 Then
                                    ' Memo rows leave both time columns blank. _LV_Click relies on
                                    ' this to skip syncing a time for them.
                                    Me._LV.Items.Add(New ListViewItem({CDate(DRM("開始日")).ToString("yyyy/MM/dd(ddd)"), "", "", DRM("メモ").ToString}))
                                Else
                                    Me._LV.Items.Add(New ListViewItem({CDate(DRM("YMD")).ToString("yyyy/MM/dd(ddd)"), "", "", DRM("Remark").ToString}))
                                End If
                            End While
                        End Using

                    End Using
                End Using

            End If

            ' The count covers schedule and memo rows together.
            Me._Sts.Text = Me._LV.Items.Count.ToString & "件ありました"
            If Me._LV.Items.Count >= 1 Then
                Me._B_Prt.Enabled = True
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Close_Click(sender As Object, e As EventArgs) Handles _B_Close.Click
        Try
            ' Hiding keeps the form instance, its current list and its filter settings for the
            ' next time it is shown.
            Me.Hide()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Private Sub _B_Prt_Click(sender As Object, e As EventArgs) Handles _B_Prt.Click
        Try
            ' _PrtSearch is true only while the modal print dialog is open, and it is cleared once
            ' ShowDialog returns.
            _PrtSearch = True
            _Form_Prt.ShowDialog()
            _PrtSearch = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    '検索リスト選択
    Private Sub _LV_Click(sender As Object, e As EventArgs) Handles _LV.Click
        Try
            '選択した行をスケジュール画面と同期
            ' The text is "yyyy/MM/dd(ddd)"; only its date part converts to a Date.
            If CDate(Me._LV.SelectedItems(0).Text.Substring(0, 10)) <> _SelDt Then
                _SelDt = CDate(Me._LV.SelectedItems(0).Text.Substring(0, 10))
                If _SelDt.Year * 100 + _SelDt.Month <> _Form_Cal._Cal.StartYM Then
                    _Form_Cal._Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month
                    _ReadMonth(True)
                End If
                _DtChg()
            End If
            ' Only schedule rows have a start time, and it is matched against the day's loaded
            ' entries in _Scd.
            If Me._LV.SelectedItems(0).SubItems(1).Text <> "" Then
                ' The "HH:mm" text is rebuilt into the integer form of _TimeS1, so "09:30" becomes
                ' "09" & "30", which is 930.
                Dim IntTim As Integer = CInt(Me._LV.SelectedItems(0).SubItems(1).Text.Substring(0, 2) _
                                          & Me._LV.SelectedItems(0).SubItems(1).Text.Substring(3, 2))
                Dim LisCnt As Integer = -1
                ' The first entry with the same start time is selected, highlighted through
                ' _ItemSel and redrawn with _Graf. If several entries share a start time, later
                ' ones are never chosen from here, and if none match, the selection is left
                ' unchanged.
                For Each Str As _ScdStrct In _Scd
                    LisCnt += 1
                    If Str._TimeS1 = IntTim Then
                        _SelIdx = LisCnt
                        _ItemSel(LisCnt)
                        _Graf()
                        Exit For
                    End If
                Next

            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _CkB_Bit_CheckedChanged(sender As Object, e As EventArgs) Handles _CkB_Bit.CheckedChanged
        Try
            ' The date pickers follow the period box.
            Me._UD_Start.Enabled = Me._CkB_Bit.Checked
            Me._UD_End.Enabled = Me._CkB_Bit.Checked
            ' The without-comment option only matters alongside a period or item filter, so it is
            ' disabled when neither is checked.
            Me._CkB_woCmt.Enabled = True
            If Not Me._CkB_Bit.Checked AndAlso Not Me._CkB_Item.Checked Then
                Me._CkB_woCmt.Enabled = False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _CkB_Item_CheckedChanged(sender As Object, e As EventArgs) Handles _CkB_Item.CheckedChanged
        Try
            ' The item combo is usable only while its box is checked. Unchecking it disables the
            ' without-comment option only if the period box is also off.
            If Me._CkB_Item.Checked Then
                Me._CbB_Item.Enabled = True
                Me._CkB_woCmt.Enabled = True
            Else
                Me._CbB_Item.Enabled = False
                If Not Me._CkB_Bit.Checked Then Me._CkB_woCmt.Enabled = False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
End Class
