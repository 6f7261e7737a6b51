' Event handlers for the option form's drop target, ReadMe search, database version switch, action
' combo boxes, task and template lists, colour grid and tab strips. The search handler and the
' ReadMe click handler share the _Str/_Fnd position with the next-search button, which the search
' handler clicks when it finishes. The DB version toggle rebuilds _DBStr and then reloads items,
' calendar, templates, holidays, special days, tasks and the month, in that order. The action
' combo handlers enable only the inputs the chosen _ActL value needs. The list and grid handlers
' copy the selected row into editor controls or owner-draw items with colours taken from _TaskList
' flags or colour names.
Option Strict Off
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Drawing2D

Imports System.Threading
Imports System.Windows.Forms


Imports WMPLib
Imports WMPLib.WMPPlayState

Partial Public Class Form_Opt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A drop is taken only when the task action is _ActL.ファイル実行 and the drag effect is Copy.
    ''' _DropURL decides whether the dropped data is read as text or as a file list.
    ''' </summary>
    Private Sub _TB_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles _TB_Data_Task.DragDrop
        Try
            If CType(_CbBx_Act_Task.SelectedValue, Integer) = _ActL.ファイル実行 Then
                If e.Effect = DragDropEffects.Copy Then
                    If _DropURL Then
                        _TB_Data_Task.Text = e.Data.GetData(DataFormats.Text).ToString
                        ' Clearing the flag here means each text drop has to set it again, so the
                        ' next drop is read as a file list unless that happens.
                        _DropURL = False
                    Else
                        ' Only the first path of a multi-file drop is kept; the rest are ignored.
                        Dim fle As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
                        _TB_Data_Task.Text = fle(0)
                    End If
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recolours every match of the trimmed search text in _RTB_ReadMe as blue on red. _Str
    ''' advances by the whole match length, so matches never overlap. For "abcab" and "ab": found at
    ''' 0 (_Str 2), found at 3 (_Str 5), then IndexOf from 5 returns -1 and the loop ends. For "aaa"
    ''' and "aa" only index 0 is marked.
    ''' </summary>
    Private Sub _TB_Srch_TextChanged(sender As Object, e As System.EventArgs) Handles _TB_Serch.TextChanged
        Try
            _Str = 0
            _Fnd = 0
            'ReadMe の色リセット
            BeginControlUpdate(_RTB_ReadMe)
            _RTB_ReadMe.SelectAll()
            _RTB_ReadMe.SelectionColor = Color.Black
            _RTB_ReadMe.SelectionBackColor = Color.White
            _RTB_ReadMe.SelectionLength = 0
            ' A blank or whitespace-only search ends here, with the reset colouring and the update
            ' bracket closed.
            If Trim(_TB_Serch.Text) = "" Then
                EndControlUpdate(_RTB_ReadMe)
                Return
            End If
            Dim msg As String = Trim(_TB_Serch.Text)
            While True
                _Fnd = _RTB_ReadMe.Text.IndexOf(msg, _Str)
                If _Fnd = -1 Then
                    Exit While
                End If
                _Str = _Fnd + msg.Length
                _RTB_ReadMe.SelectionStart = _Fnd
                _RTB_ReadMe.SelectionLength = msg.Length
                _RTB_ReadMe.SelectionColor = Color.Blue
                _RTB_ReadMe.SelectionBackColor = Color.Red
            End While
            ' The caret goes back to the start so the view is not left at the last match.
            _RTB_ReadMe.SelectionStart = 0
            _RTB_ReadMe.SelectionLength = 0
            _RTB_ReadMe.Focus()
            _RTB_ReadMe.ScrollToCaret()
            EndControlUpdate(_RTB_ReadMe)

            ' The shared position is set to the same start state as a ReadMe click (0 and -1)
            ' before the next-search button is clicked.
            _Str = 0
            _Fnd = -1
            _B_Serch_Nxt.PerformClick()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking in the ReadMe resets the shared search position to the same values the search
    ''' handler sets before it clicks the next-search button.
    ''' </summary>
    Private Sub _RTB_Readme_Click(sender As Object, e As System.EventArgs) Handles _RTB_ReadMe.Click
        Try
            _Str = 0
            _Fnd = -1
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Switches between DB versions 5 and 7; any value other than 5 becomes 5. The connection
    ''' string is rebuilt, then every data set is reloaded from the new file. With _DBVer 7 the file
    ''' is OzScheduler7.sqlite inside _DBPlace.
    ''' </summary>
    Private Sub _L_DBVer_DoubleClick(sender As Object, e As System.EventArgs) Handles _L_DBVer.DoubleClick
        Try
            If _DBVer = 5 Then
                _DBVer = 7
            Else
                _DBVer = 5
            End If
            _DBStr = "Version=3;Data Source=" & _DBPlace & "\" & "OzScheduler" & _DBVer.ToString & ".sqlite;New=False;Compress=True;"
            _L_DBVer.Text = "DB Ver = " & _DBVer.ToString
            ' Items and the calendar are rebuilt before the templates, holidays, special days and
            ' tasks are read from the newly selected database.
            _InzItem()
            _Make_Cal()

            _ChkTmplt()
            _Read_Holid()
            _Read_SpecialD()
            _Read_Task()

            ' The selected date is copied first and given back to the calendar as ActiveDate after
            ' _DtChg and _ReadMonth, so the view returns to the same day.
            _SelDtBack = _SelDt
            ' Packs year and month as yyyymm: year*100 plus a month of at most 12 always leaves
            ' two month digits.
            _Form_Cal._Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month
            _DtChg()
            _ReadMonth(True)

            _Form_Cal._Cal.ActiveDate = _SelDtBack

            _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Picking a template master switches the buttons to update/delete mode, clears both detail
    ''' editors and rebuilds the sub lists through _Make_TempltSub.
    ''' </summary>
    Private Sub _CbBx_TMst_Changed(sender As Object, e As System.EventArgs) Handles _CbBx_TMst.SelectedIndexChanged
        Try
            _B_Add_TMst.Enabled = False
            _B_Upd_TMst.Enabled = True
            _B_Del_TMst.Enabled = True
            _ClrTmpltDtlScd()
            _ClrTmpltDtlMemo()
            _Make_TempltSub()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When _NoClr is False, the data box, folder button and resume up-down are first disabled and
    ''' cleared, then only what the chosen action needs is re-enabled. When _NoClr is True nothing
    ''' is disabled, and the Select Case can only enable more.
    ''' </summary>
    Private Sub _CbBx_Act_Task_Changed(sender As Object, e As System.EventArgs) Handles _CbBx_Act_Task.SelectedIndexChanged
        Try
            If Not _NoClr Then
                _B_Folder_Act_Task.Enabled = False
                _B_Folder_Act_Task.BackColor = SystemColors.Control
                ' IME is off by default and turned on only for _ActL.メッセージ, where free text is
                ' typed.
                _TB_Data_Task.ImeMode = Windows.Forms.ImeMode.Off
                _TB_Data_Task.Enabled = False
                _TB_Data_Task.Text = ""
                _TB_Data_Task.BackColor = SystemColors.Control
                _UD_Resume_Task.Enabled = False
            End If
            Select Case CType(_CbBx_Act_Task.SelectedValue, Integer)
                Case _ActL.MP3再生
                    ' An empty _MP3List only raises a warning; the selection itself is kept.
                    If _MP3List.Count = 0 Then
                        MsgBox("プレイリストがありません")
                    End If
                Case _ActL.ファイル実行
                    _B_Folder_Act_Task.Enabled = True
                    _B_Folder_Act_Task.BackColor = Color.FromArgb(255, 255, 192)
                    _TB_Data_Task.Enabled = True
                    _TB_Data_Task.BackColor = Color.White
                Case _ActL.メッセージ
                    _TB_Data_Task.Enabled = True
                    _TB_Data_Task.BackColor = Color.White
                    _TB_Data_Task.ImeMode = Windows.Forms.ImeMode.On
                ' These actions take no extra data, so every input stays as set above.
                Case _ActL.アラーム
                Case _ActL.スリープ
                Case _ActL.再起動
                Case _ActL.スリープ_復帰
                    _UD_Resume_Task.Enabled = True
                Case _ActL.シャットダウン
            End Select
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the begin and end combo boxes of the schedule template editor. The sender's name
    ''' picks which data box is disabled first.
    ''' </summary>
    Private Sub _CbBx_Act_STmp_Changed(sender As Object, e As System.EventArgs) Handles _CbBx_BgnAct_STmp.SelectedIndexChanged, _CbBx_EndAct_STmp.SelectedIndexChanged
        Try
            Dim _C_Bx As ComboBoxEx = CType(sender, ComboBoxEx)
            ' The branch compares control names as strings, so renaming a combo box in the
            ' designer changes which path runs.
            If _C_Bx.Name = "_CbBx_BgnAct_STmp" Then
                _UD_Notice_STmp.Enabled = False
                _TB_BgnData_STmp.Enabled = False
            Else
                _TB_EndData_STmp.Enabled = False
            End If

            Select Case CType(_CbBx_BgnAct_STmp.SelectedValue, Integer)
                Case _ActL.何もしない
                Case _ActL.MP3再生     'プレーリスト
                    If _MP3List.Count = 0 Then
                        MsgBox("プレイリストがありません")
                    End If
                Case _ActL.ファイル実行      '実行
                    If _C_Bx.Name = "_CbBx_BgnAct_STmp" Then
                        _TB_BgnData_STmp.Enabled = True
                    Else
                        _TB_EndData_STmp.Enabled = True
                    End If
                Case _ActL.メッセージ    'メッセージ
                Case _ActL.アラーム   'アラーム音
                Case _ActL.スリープ  'スリープ
                Case _ActL.予告   '～分前に予告
                    _UD_Notice_STmp.Enabled = True
                Case _ActL.再起動    '再起動
                Case _ActL.スリープ_復帰  'スリープ(復帰)
                Case _ActL.シャットダウン     'シャットダウン
            End Select
            ' The resume up-down depends on both combo boxes together, whichever one raised the
            ' event: it is enabled if either holds _ActL.スリープ_復帰.
            If CType(_CbBx_BgnAct_STmp.SelectedValue, Integer) = _ActL.スリープ_復帰 OrElse
                CType(_CbBx_EndAct_STmp.SelectedValue, Integer) = _ActL.スリープ_復帰 Then
                _UD_Resume_STmp.Enabled = True
            Else
                _UD_Resume_STmp.Enabled = False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right click clears the selection; this raises the list's SelectedIndexChanged with index
    ''' -1.
    ''' </summary>
    Private Sub _LB_Task_Set_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _LB_Task_Set.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                _LB_Task_Set.SelectedIndex = -1
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws the task list. Items whose _TaskList entry has _Enable False get a dark fill.
    ''' Entries with _Done set are drawn in blue. Indexes past the end of _TaskList, such as the
    ''' trailing new-item row, are drawn normally, and blank text is shown as "[新規設定]".
    ''' </summary>
    Private Sub _LB_Task_Set_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles _LB_Task_Set.DrawItem
        Try
            e.DrawBackground()
            Dim _Lst_Bx As ListBox = CType(sender, ListBox)

            Using _Brh As New SolidBrush(e.ForeColor)
                ' Vertical offset that centres one line of text: (row height − text height) / 2,
                ' so a height of 20 and 14 gives 3.
                Dim _y As Single = (e.Bounds.Height - e.Graphics.MeasureString(_Lst_Bx.Text, e.Font).Height) / 2
                Dim temp As String = _Lst_Bx.Items(e.Index).ToString
                If Trim(temp) = "" Then
                    temp = "[新規設定]"
                End If
                ' The index bound check keeps rows that have no _TaskList entry out of the flag
                ' lookups.
                If _TaskList.Count > 0 AndAlso e.Index < _TaskList.Count AndAlso Not _TaskList(e.Index)._Enable Then
                    If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                        '選択されている場合は
                        e.Graphics.FillRectangle(Brushes.Black, e.Bounds)
                        e.Graphics.DrawString(temp, e.Font, _Brh, e.Bounds.X, e.Bounds.Y + _y)
                    Else
                        '選択されていない場合
                        e.Graphics.FillRectangle(Brushes.DarkSlateGray, e.Bounds)
                        e.Graphics.DrawString(temp, e.Font, Brushes.LightGray, e.Bounds.X, e.Bounds.Y + _y)
                    End If
                Else
                    e.Graphics.FillRectangle(New SolidBrush(e.BackColor), e.Bounds)
                    If e.Index < _TaskList.Count AndAlso _TaskList(e.Index)._Done Then
                        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                            '選択されている場合は
                            e.Graphics.DrawString(temp, e.Font, Brushes.LightBlue, e.Bounds.X, e.Bounds.Y + _y)
                        Else
                            '選択されていない場合
                            e.Graphics.DrawString(temp, e.Font, Brushes.Blue, e.Bounds.X, e.Bounds.Y + _y)
                        End If
                    Else
                        e.Graphics.DrawString(temp, e.Font, _Brh, e.Bounds.X, e.Bounds.Y + _y)

                    End If
                End If
            End Using
            e.DrawFocusRectangle()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' _HoldTask stays set while the list is being changed, so a nested SelectedIndexChanged raised
    ''' in that time returns at once.
    ''' </summary>
    Private Sub _LB_Task_Set_Changed(sender As Object, e As System.EventArgs) Handles _LB_Task_Set.SelectedIndexChanged
        Try
            If _LB_Task_Set.Items.Count = 0 OrElse _HoldTask Then
                Return
            End If
            _HoldTask = True
            _SelTask = _LB_Task_Set.SelectedIndex
            ' The last row is the new-item slot, and selecting it calls _Add_New_Task_Item. A
            ' SelectedIndex of -1 (after a right click) does not match here and goes on to
            ' _Set_Task_Item.
            If _SelTask = _LB_Task_Set.Items.Count - 1 Then
                _Add_New_Task_Item()
            End If
            ' SelectedIndex is read again instead of _SelTask, so this check sees any change made
            ' by _Add_New_Task_Item.
            If _LB_Task_Set.SelectedIndex <> _LB_Task_Set.Items.Count - 1 Then
                _Set_Task_Item()
            End If
            _HoldTask = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected schedule template row into the editor. The subitems are, in order: start
    ''' time, begin action name, begin data, notice, end time, end action name, end data, item name,
    ''' comment and number. A name that Enum.Parse does not know throws and is logged by the Catch.
    ''' </summary>
    Private Sub _LV_STmp_Changed(sender As Object, e As System.EventArgs) Handles _LV_STmp.SelectedIndexChanged
        Try
            If _LV_STmp.Items.Count = 0 Then
                Return
            End If
            _ClrTmpltDtlScd()
            Dim BgnAct As Integer, EndAct As Integer
            If _LV_STmp.SelectedIndices.Count = 0 Then
                _B_Add_STmp.Enabled = True
                _B_Upd_STmp.Enabled = False
                _B_Del_STmp.Enabled = False
            Else
                _B_Add_STmp.Enabled = False
                _B_Upd_STmp.Enabled = True
                _B_Del_STmp.Enabled = True
                '
                _UD_StartTime_STmp.IntTime = CInt(_LV_STmp.SelectedItems(0).SubItems(0).Text) * 100
                BgnAct = CInt([Enum].Parse(GetType(_ActL), _LV_STmp.SelectedItems(0).SubItems(1).Text))
                ' Setting SelectedValue can raise _CbBx_Act_STmp_Changed and change the enabled
                ' inputs. The explicit notice and resume settings below run afterwards and decide
                ' the final state.
                _CbBx_BgnAct_STmp.SelectedValue = BgnAct
                _TB_BgnData_STmp.Text = _LV_STmp.SelectedItems(0).SubItems(2).Text

                _UD_Notice_STmp.Value = CInt(_LV_STmp.SelectedItems(0).SubItems(3).Text)

                _UD_EndTime_STmp.IntTime = CInt(_LV_STmp.SelectedItems(0).SubItems(4).Text) * 100
                EndAct = CInt([Enum].Parse(GetType(_ActL), _LV_STmp.SelectedItems(0).SubItems(5).Text))
                _CbBx_EndAct_STmp.SelectedValue = EndAct
                _TB_EndData_STmp.Text = _LV_STmp.SelectedItems(0).SubItems(6).Text

                ' _GetItemNo is treated as 1-based here: item number 1 selects index 0.
                _CbBx_Item_STmp.SelectedIndex = _GetItemNo(_LV_STmp.SelectedItems(0).SubItems(7).Text) - 1
                _TB_Comment_STmp.Text = _LV_STmp.SelectedItems(0).SubItems(8).Text
                _TB_No_STmp.Text = _LV_STmp.SelectedItems(0).SubItems(9).Text

                If BgnAct = _ActL.予告 Then
                    _UD_Notice_STmp.Enabled = True
                Else
                    _UD_Notice_STmp.Enabled = False
                End If

                ' For _ActL.スリープ_復帰 the resume time is kept in the data column as text with a
                ' colon. "07:30" becomes 730 and then IntTime 73000, and the data box is then
                ' emptied.
                If BgnAct = _ActL.スリープ_復帰 OrElse EndAct = _ActL.スリープ_復帰 Then
                    _UD_Resume_STmp.Enabled = True
                    Dim _Resume As String
                    If BgnAct = _ActL.スリープ_復帰 Then
                        _Resume = _LV_STmp.SelectedItems(0).SubItems(2).Text
                        If _Resume <> "" Then
                            _UD_Resume_STmp.IntTime = CInt(_Resume.Replace(":", "")) * 100
                            _TB_BgnData_STmp.Text = ""
                        End If
                    Else
                        _Resume = _LV_STmp.SelectedItems(0).SubItems(6).Text
                        If _Resume <> "" Then
                            _UD_Resume_STmp.IntTime = CInt(_Resume.Replace(":", "")) * 100
                            _TB_EndData_STmp.Text = ""
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Memo template rows switch the buttons between add mode and update/delete mode, and load
    ''' subitem 1 into the memo box.
    ''' </summary>
    Private Sub _LV_MTmp_Changed(sender As Object, e As System.EventArgs) Handles _LV_MTmp.SelectedIndexChanged
        Try
            _ClrTmpltDtlMemo()
            If _LV_MTmp.SelectedIndices.Count = 0 Then
                _B_Add_MTmp.Enabled = True
                _B_Upd_MTmp.Enabled = False
                _B_Del_MTmp.Enabled = False
            Else
                _B_Add_MTmp.Enabled = False
                _B_Upd_MTmp.Enabled = True
                _B_Del_MTmp.Enabled = True
                _TB_Memo_MTmp.Text = _LV_MTmp.SelectedItems(0).SubItems(1).Text
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column 2 holds a background colour name and column 3 a text colour name. When column 3 of a
    ''' data row has a value, both cells are painted with those two colours.
    ''' </summary>
    Private Sub _DGV_Item_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles _DGV_Item.CellFormatting
        Try
            If _DGV_Item Is Nothing Then
                Return
            End If
            Dim vRow As Integer = e.RowIndex
            Dim vCol As Integer = e.ColumnIndex

            If vRow > -1 AndAlso vCol = 3 AndAlso _DGV_Item(3, vRow).Value IsNot Nothing Then
                Dim _Cell_1 As DataGridViewCell = _DGV_Item(2, vRow)
                Dim _Cell_2 As DataGridViewCell = _DGV_Item(3, vRow)
                Dim _Col_1 As String = _DGV_Item(2, vRow).Value.ToString
                Dim _Col_2 As String = _DGV_Item(3, vRow).Value.ToString

                _Cell_1.Style.BackColor = Color.FromName(_Col_1)
                _Cell_1.Style.ForeColor = Color.FromName(_Col_2)
                _Cell_2.Style.BackColor = Color.FromName(_Col_1)
                _Cell_2.Style.ForeColor = Color.FromName(_Col_2)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid reuses its editing control, so DrawItem is removed before it is added to keep a
    ''' single subscription. Every combo editor gets owner-drawn swatches, and only the "ComboBox"
    ''' column also gets the live preview handler.
    ''' </summary>
    Private Sub _DGV_Item_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles _DGV_Item.EditingControlShowing
        Try
            If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
                If _DGV_Item.CurrentCell.OwningColumn.Name = "ComboBox" Then
                    Dim _C_Bx As DataGridViewComboBoxEditingControl = CType(e.Control, DataGridViewComboBoxEditingControl)
                    AddHandler _C_Bx.SelectedIndexChanged, AddressOf _EditCtl_SelectedIndexChanged
                End If
                Dim cb As ComboBox = CType(e.Control, ComboBox)

                cb.DrawMode = DrawMode.OwnerDrawFixed
                RemoveHandler cb.DrawItem, AddressOf _CbBx_DrawItem
                AddHandler cb.DrawItem, AddressOf _CbBx_DrawItem
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Live preview while a colour is picked: an edit in column 2 sets the background of cells 2
    ''' and 3, and an edit in any other column sets their text colour.
    ''' </summary>
    Private Sub _EditCtl_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            Dim _CurrRow As DataGridViewRow = _DGV_Item.CurrentRow
            Dim _CurrCol As Integer = _DGV_Item.CurrentCell.ColumnIndex

            Dim _C_Bx As DataGridViewComboBoxEditingControl = CType(sender, DataGridViewComboBoxEditingControl)
            If _CurrCol = 2 Then
                _CurrRow.Cells(2).Style.BackColor = Color.FromName(CStr(_C_Bx.SelectedItem))
                _CurrRow.Cells(3).Style.BackColor = Color.FromName(CStr(_C_Bx.SelectedItem))
            Else
                _CurrRow.Cells(2).Style.ForeColor = Color.FromName(CStr(_C_Bx.SelectedItem))
                _CurrRow.Cells(3).Style.ForeColor = Color.FromName(CStr(_C_Bx.SelectedItem))
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills each item with the colour named at the same index in _ColList, so cb.Items must follow
    ''' _ColList's order. The text is white when the channel average is below 128, otherwise black.
    ''' Navy (0,0,128) averages 43 and gets white text; Yellow (255,255,0) averages 170 and gets
    ''' black.
    ''' </summary>
    Private Sub _CbBx_DrawItem(sender As Object, e As DrawItemEventArgs)
        Try
            Dim cb As ComboBox = CType(sender, ComboBox)
            If e.Index > -1 AndAlso
                e.Index < _ColList.Count Then
                Dim col As Color = Color.FromName(_ColList(e.Index))
                Dim br As New SolidBrush(col)
                e.Graphics.FillRectangle(br, e.Bounds)
                Dim avg As Integer = CInt((CInt(col.R) + CInt(col.G) + CInt(col.B)) / 3)
                Dim txt As String = cb.Items(e.Index).ToString
                If avg < 128 Then
                    e.Graphics.DrawString(txt, e.Font, Brushes.White, e.Bounds.X, e.Bounds.Y)
                Else
                    e.Graphics.DrawString(txt, e.Font, Brushes.Black, e.Bounds.X, e.Bounds.Y)
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each of tab indexes 0 to 7 gets a fixed fill. Any other index returns before its text is
    ''' drawn.
    ''' </summary>
    Private Sub _TC_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles _TC.DrawItem
        Try
            Select Case e.Index
                Case 0
                    e.Graphics.FillRectangle(New SolidBrush(SystemColors.Control), e.Bounds)
                Case 1
                    e.Graphics.FillRectangle(New SolidBrush(Color.MistyRose), e.Bounds)
                Case 2
                    e.Graphics.FillRectangle(New SolidBrush(Color.PowderBlue), e.Bounds)
                Case 3
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(192, 255, 255)), e.Bounds)
                Case 4
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(255, 192, 255)), e.Bounds)
                Case 5
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(192, 255, 192)), e.Bounds)
                Case 6
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(192, 192, 255)), e.Bounds)
                Case 7
                    e.Graphics.FillRectangle(New SolidBrush(Color.White), e.Bounds)
                Case Else
                    Return
            End Select

            'タブページに書かれているテキストをタブの中央に表示する
            Dim s As String = _TC.TabPages(e.Index).Text
            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            e.Graphics.DrawString(s, e.Font, New SolidBrush(Color.Black), e.Bounds, sf)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the two template tabs get a fill and centred text; any other index returns without
    ''' drawing.
    ''' </summary>
    Private Sub _TC_Tmplt_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles _TC_Tmplt.DrawItem
        Try
            Select Case e.Index
                Case 0
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(192, 192, 255)), e.Bounds)
                Case 1
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(192, 255, 192)), e.Bounds)
                Case Else
                    Return
            End Select

            'タブページに書かれているテキストをタブの中央に表示する
            Dim s As String = _TC_Tmplt.TabPages(e.Index).Text
            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            e.Graphics.DrawString(s, e.Font, New SolidBrush(Color.Black), e.Bounds, sf)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
End Class
