' A memo editor for the date held in _SelDt. Picking an entry in _LB_Memo loads its title, data
' text and date span into the edit controls, and the add, update and delete buttons pass those
' controls to _AdMemo, _UpdMemo or _DelMemo before calling _ReadMemo to reload the list. The
' date-range controls and the data text are only stored when _DBVer is above 5. The DragEnter
' handlers record in _DropURL whether a URL or a file list is being dragged, and the matching
' DragDrop handler reads that flag to decide how to fill the text boxes.
Imports System.IO

Public Class Form_Memo

    ''' <summary>
    ''' Set by whichever DragEnter handler ran last and read by both DragDrop handlers, so a drop
    ''' relies on the DragEnter of the same drag having run first.
    ''' </summary>
    Private _DropURL As Boolean

#Region "メモタブ"
    '----------------------
    ' ロード
    '----------------------
    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The range checkbox, both date pickers and _L01 are shown only when _DBVer is above
            ' 5; otherwise all four stay hidden.
            If _DBVer > 5 Then
                _ChkB_Rng.Visible = True
                _UD_Start.Visible = True
                _UD_End.Visible = True
                _L01.Visible = True

                ' The pickers start disabled and only _ChkB_Rng_Changed enables them. Enabled is
                ' set here directly because assigning False to an unchecked box raises no
                ' CheckedChanged.
                _UD_Start.Enabled = False
                _UD_End.Enabled = False
                _ChkB_Rng.Checked = False
            Else
                _ChkB_Rng.Visible = False
                _UD_Start.Visible = False
                _UD_End.Visible = False
                _L01.Visible = False
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#Region "ボタンクリック"
    '----------------------
    ' クリア
    '----------------------
    Private Sub _B_Clr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Clr.Click
        Try
            _TB_Memo.Text = ""
            _TB_Data.Text = ""
            _ChkB_Rng.Checked = False
            _UD_Start.Enabled = False
            _UD_End.Enabled = False
            ' The pickers take the date as an eight-digit yyyyMMdd integer, so both are reset to
            ' _SelDt in that form.
            _UD_Start.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
            _UD_End.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' 追加
    '----------------------
    Private Sub _B_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Add.Click
        Try
            If _TB_Memo.Text <> "" Then
                If _DBVer > 5 Then
                    ' Each IntDate is formatted with the custom pattern "0000/00/00", which puts
                    ' slashes after the fourth and sixth digits so DateValue can parse it. With
                    ' the range box unchecked the start value is passed twice, giving a one-day
                    ' memo.
                    Call _AdMemo(_TB_Memo.Text, _TB_Data.Text, DateValue(_UD_Start.IntDate.ToString("0000/00/00")), DateValue(If(_ChkB_Rng.Checked, _UD_End.IntDate, _UD_Start.IntDate).ToString("0000/00/00")))
                Else
                    ' With _DBVer at 5 or below the data text is dropped, an empty string is
                    ' stored and the start date is used for both ends.
                    Call _AdMemo(_TB_Memo.Text, "", DateValue(_UD_Start.IntDate.ToString("0000/00/00")), DateValue(_UD_Start.IntDate.ToString("0000/00/00")))
                End If
            End If
            ' The list is reloaded even when the empty title made the add step skip.
            Call _ReadMemo()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' 更新
    '----------------------
    Private Sub _B_Upd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Upd.Click
        Try
            If _TB_Memo.Text <> "" AndAlso _LB_Memo.SelectedItems.Count <> 0 Then
                If _DBVer > 5 Then
                    ' The selected list position is passed straight on as the memo index, which
                    ' assumes _LB_Memo and _Memo stay in the same order. The same order is relied
                    ' on wherever _Memo(idx) is read.
                    Call _UpdMemo(_LB_Memo.SelectedIndices(0), _TB_Memo.Text, _TB_Data.Text, DateValue(_UD_Start.IntDate.ToString("0000/00/00")), DateValue(If(_ChkB_Rng.Checked, _UD_End.IntDate, _UD_Start.IntDate).ToString("0000/00/00")))
                Else
                    Call _UpdMemo(_LB_Memo.SelectedIndices(0), _TB_Memo.Text, "", DateValue(_UD_Start.IntDate.ToString("0000/00/00")), DateValue(_UD_Start.IntDate.ToString("0000/00/00")))
                End If
            End If
            Call _ReadMemo()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' 削除
    '----------------------
    Private Sub _B_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Del.Click
        Try
            ' Deleting also resets the editor exactly as the clear button does, so no stale text
            ' stays behind for an item that no longer exists.
            If _LB_Memo.SelectedItems.Count <> 0 Then Call _DelMemo(_LB_Memo.SelectedIndices(0))
            _TB_Memo.Text = ""
            _TB_Data.Text = ""
            _ChkB_Rng.Checked = False
            _UD_Start.Enabled = False
            _UD_End.Enabled = False
            _UD_Start.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
            _UD_End.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
            Call _ReadMemo()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' 閉じる
    '----------------------
    Private Sub _B_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Close.Click
        Try
            ' The form is hidden rather than closed, so the same instance can be shown again. The
            ' calendar then moves to the date last worked on here. Mono leaves the main window
            ' disabled after a modal form is only hidden, so the dialog result is set as well.
            Me.Hide()
            Me.DialogResult = DialogResult.Cancel
            _Form_Cal._Cal.ActiveDate = _SelDt
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
#End Region

#Region "テキストボックス入力"
    '----------------------
    ' 期間チェックボックス変更
    '----------------------
    Private Sub _ChkB_Rng_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkB_Rng.CheckedChanged
        Dim idx As Integer
        Try
            ' Both pickers follow the checkbox. The checkbox is also set from code, for example on
            ' list selection, so this handler runs there too.
            _UD_Start.Enabled = _ChkB_Rng.Checked
            _UD_End.Enabled = _ChkB_Rng.Checked
            If _ChkB_Rng.Checked Then
                If _LB_Memo.Items.Count > 0 Then
                    ' When nothing is selected, the pickers keep whatever dates they already hold.
                    If _LB_Memo.SelectedItems.Count > 0 Then
                        idx = _LB_Memo.SelectedIndices(0)
                        _UD_Start.IntDate = CInt(_Memo(idx)._StartDt.ToString("yyyyMMdd"))
                        _UD_End.IntDate = CInt(_Memo(idx)._EndDt.ToString("yyyyMMdd"))
                    End If
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' メモリスト選択
    '----------------------
    Private Sub _LB_Memo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _LB_Memo.SelectedIndexChanged
        Dim idx As Integer
        Dim s As String
        Try
            ' Leaves before any _Memo lookup when the count is zero, so an empty memo set is never
            ' indexed.
            If _MemoCnt = 0 Then Exit Sub
            ' An empty selection resets the editor to the current date and leaves the update and
            ' delete buttons in their current state.
            If _LB_Memo.SelectedItems.Count = 0 Then
                _TB_Memo.Text = ""
                _TB_Data.Text = ""
                _ChkB_Rng.Checked = False
                _UD_Start.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
                _UD_End.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))

                Exit Sub
            End If

            idx = _LB_Memo.SelectedIndices(0)
            ' Both branches take the title from the list item text; only the data text differs,
            ' being blank when the stored data is empty.
            If _Memo(idx)._MemoData <> "" Then
                _TB_Memo.Text = _LB_Memo.SelectedItem
                _TB_Data.Text = _Memo(idx)._MemoData
            Else
                _TB_Memo.Text = _LB_Memo.SelectedItem
                _TB_Data.Text = ""
            End If
            _B_Upd.Enabled = True
            _B_Del.Enabled = True

            If _DBVer > 5 Then
                s = _LB_Memo.Items(_LB_Memo.SelectedIndex)

                ' A memo whose start and end differ is shown as a range. Checking the box here
                ' fires _ChkB_Rng_Changed, which enables the pickers and loads the same stored
                ' dates.
                If _Memo(idx)._StartDt <> _Memo(idx)._EndDt Then
                    _ChkB_Rng.Checked = True
                Else
                    _ChkB_Rng.Checked = False
                End If
                _UD_Start.IntDate = CInt(_Memo(idx)._StartDt.ToString("yyyyMMdd"))
                _UD_End.IntDate = CInt(_Memo(idx)._EndDt.ToString("yyyyMMdd"))
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' お知らせ終了日前移動
    '----------------------
    Private Sub _UD_Start_LKeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _UD_Start.Leave
        Try
            ' Clamps on leaving the field so the start never passes the end. For example, with
            ' start 5 and end 3, start becomes 3.
            If _UD_Start.Value > _UD_End.Value Then _UD_Start.Value = _UD_End.Value
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' お知らせ開始日後移動
    '----------------------
    Private Sub _UD_End_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _UD_End.Leave
        Try
            ' The mirror rule for the end date. With end 3 and start 5, end becomes 5.
            If _UD_End.Value < _UD_Start.Value Then _UD_End.Value = _UD_Start.Value
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' 　＼は半角バーに統一
    '----------------------
    Private Sub _TB_Memo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _TB_Memo.TextChanged
        Try
            ' VB string literals have no backslash escapes, so this matches three literal
            ' backslash characters and replaces each run with "|". Assigning Text raises
            ' TextChanged again, but the new text no longer contains the pattern, so the second
            ' pass changes nothing.
            If _TB_Memo.Text.Contains("\\\") Then _TB_Memo.Text = _TB_Memo.Text.Replace("\\\", "|")

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#Region "メモドラッグアンドドロップ"
    '----------------------
    ' 任意項目にドラッグアンドドロップ
    '----------------------
    Private Sub _TB_Memo_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _TB_Memo.DragEnter
        Try
            'ドラッグされているデータがURL形式ならば
            If e.Data.GetDataPresent("UniformResourceLocator") OrElse
    e.Data.GetDataPresent("UniformResourceLocatorW") Then
                'ドラッグ中のマウスカーソルを変える
                '（このときは[+]マークのカーソルになる）
                e.Effect = DragDropEffects.Copy

                'ドロップされたときのための処理
                _DropURL = True
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'ドラッグ中のマウスカーソルを変える
                '（このときは[+]マークのカーソルになる）
                e.Effect = DragDropEffects.Copy

                'ドロップされたときのための処理
                _DropURL = False
            Else
                'それ以外はファイルオーバーレイを表示しない
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _TB_Memo_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _TB_Memo.DragDrop
        Try
            ' A one-element array, so the URL branch can still read fileNames(0) as an empty
            ' string.
            Dim fileNames(0) As String
            Dim s As String
            If _DropURL Then
                ' Although the URL formats were tested in DragEnter, the text itself is read from
                ' the plain Text format.
                s = e.Data.GetData(DataFormats.Text).ToString
                fileNames(0) = ""
            Else
                ' The file branch replaces the array with the dropped file list; only its first
                ' entry is used below.
                fileNames = e.Data.GetData(DataFormats.FileDrop, False)
                s = ""
            End If

            If _DropURL Then
                ' A default title is filled in only when the user has not typed one, and the
                ' dropped value always goes into the data box.
                If _TB_Memo.Text = "" Then _TB_Memo.Text = "URL"
                _TB_Data.Text = s
            Else
                If _TB_Memo.Text = "" Then
                    ' In this handler a file drop gets the bare title "File", with no file name
                    ' added.
                    _TB_Memo.Text = "File"
                End If
                _TB_Data.Text = fileNames(0)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '----------------------
    ' 任意項目にドラッグアンドドロップ
    '----------------------
    Private Sub _TB_Data_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _TB_Data.DragEnter
        Try
            'ドラッグされているデータがURL形式ならば
            If e.Data.GetDataPresent("UniformResourceLocator") OrElse
    e.Data.GetDataPresent("UniformResourceLocatorW") Then
                'ドラッグ中のマウスカーソルを変える
                '（このときは[+]マークのカーソルになる）
                e.Effect = DragDropEffects.Copy

                'ドロップされたときのための処理
                _DropURL = True
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'ドラッグ中のマウスカーソルを変える
                '（このときは[+]マークのカーソルになる）
                e.Effect = DragDropEffects.Copy

                'ドロップされたときのための処理
                _DropURL = False
            Else
                'それ以外はファイルオーバーレイを表示しない
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Private Sub _TB_Data_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _TB_Data.DragDrop
        Try
            Dim fileNames(0) As String
            Dim s As String
            If _DropURL Then
                s = e.Data.GetData(DataFormats.Text).ToString
                fileNames(0) = ""
            Else
                fileNames = e.Data.GetData(DataFormats.FileDrop, False)
                s = ""
            End If

            If _DropURL Then
                If _TB_Memo.Text = "" Then _TB_Memo.Text = "URL"
                _TB_Data.Text = s
            Else
                If _TB_Memo.Text = "" Then
                    ' In this handler the title includes the file name without its extension, so a
                    ' dropped "report.txt" gives "File:report". The data box always receives the
                    ' full path.
                    _TB_Memo.Text = "File:" & Path.GetFileNameWithoutExtension(fileNames(0))
                End If
                _TB_Data.Text = fileNames(0)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region   'メモドラッグアンドドロップ
#End Region
#End Region
End Class
