' Handles user input on the schedule form: the end-action combo box, drag and drop onto the
' comment box and onto twenty item toggles, the press, move and release cycle on those toggles,
' the three shift and chase toggles, and setup of the main context menu. Form fields carry state
' between events. _SelIdx picks the _Scd entry that edits apply to, and _DropURL is set by each
' DragEnter and read by the DragDrop of the same drag. _DscdItemClk, _InMemoAdd, _AlwDrg and
' _ItemDrag link the MouseDown, MouseMove and MouseUp of one press. After a memo is added,
' _ReadMemo, _ReadScd and _Graf run in that order, and every handler passes its exceptions to
' _LogOut.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Data
Imports System.Data.SQLite
Imports System.ComponentModel

Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form

    '####################################################################################################
    '# 名称 : _CbB_Act_End_Changed
    '# 機能 : コンボボックスの項目変更時の動作
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _CbB_Act_End_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles _CbBx_Act_End.SelectedIndexChanged
        ' Re-decides which action controls can be used whenever the end action changes. End value
        ' 2 enables the end file button and loads its Tag from _ActData2. Value 8 in either the
        ' start or the end box enables _UD_Resume and loads a time from the matching action data.
        ' Both controls are disabled first, so moving away from those values leaves them off.
        Try
            ' With no entry selected the handler leaves at once, so the controls keep whatever
            ' state they already had.
            If _SelIdx < 0 Then Exit Sub

            _B_ActFile_End.Enabled = False
            _UD_Resume.Enabled = False
            ' End value 2 is tested first, so when the end box is 2 and the start box is 8,
            ' _UD_Resume stays disabled.
            If CInt(_CbBx_Act_End.SelectedValue) = 2 Then
                _B_ActFile_End.Enabled = True
                ' The index check guards against a _SelIdx past the end of the list. In that case
                ' the button is enabled but its Tag keeps its old value.
                If _Scd.Count > 0 AndAlso _SelIdx < _Scd.Count Then
                    _B_ActFile_End.Tag = _Scd(_SelIdx)._ActData2
                    ' The tooltip shows the stored text, so the user can see the target without
                    ' opening anything.
                    _TT_Graf.SetToolTip(_B_ActFile_End, _B_ActFile_End.Tag)
                End If
            ElseIf CInt(_CbBx_Act_Start.SelectedValue) = 8 OrElse CInt(_CbBx_Act_End.SelectedValue) = 8 Then
                _UD_Resume.Enabled = True
                If _Scd.Count > 0 AndAlso _SelIdx < _Scd.Count Then
                    ' The start action wins, so when both boxes are 8 the time is read from
                    ' _ActData1.
                    If CInt(_CbBx_Act_Start.SelectedValue) = 8 Then
                        ' The stored text loses its colon and gains two digits of seconds, so
                        ' "12:34" becomes 1234 and then 123400.
                        _UD_Resume.IntTime = _ChgInt(_Scd(_SelIdx)._ActData1.Replace(":", "")) * 100
                    ElseIf CInt(_CbBx_Act_End.SelectedValue) = 8 Then
                        ' Same conversion as for the start action, applied to the end action's
                        ' data.
                        _UD_Resume.IntTime = _ChgInt(_Scd(_SelIdx)._ActData2.Replace(":", "")) * 100
                    End If
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _T_Cmt_DragEnter
    '# 機能 : コメントにファイルがドラッグされたときの処理
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _T_Cmt_DragEnter(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.DragEventArgs) _
                             Handles _TB_Comment.DragEnter
        ' Accepts the drag as a copy when it carries a URL (either URL format) or a file list, and
        ' records which kind in _DropURL for _T_Cmt_DragDrop. URLs are checked first, so data that
        ' offers both formats counts as a URL. Anything else gets the no-drop effect.
        Try
            If e.Data.GetDataPresent("UniformResourceLocator") OrElse e.Data.GetDataPresent("UniformResourceLocatorW") Then
                e.Effect = DragDropEffects.Copy
                _DropURL = True
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
                _DropURL = False
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _T_Cmt_DragDrop
    '# 機能 : コメントにファイルがドロップされたときの処理
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _T_Cmt_DragDrop(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.DragEventArgs) _
                            Handles _TB_Comment.DragDrop
        ' Routes the drop by the current actions. Start action 2 puts the dropped text into the
        ' start file button and _ActData1. Otherwise, end action 2 puts it into the end button and
        ' _ActData2. Otherwise, the first dropped path goes into the comment text.
        Try
            ' A one-element array, so S_Files(0) can be assigned in the URL branch without another
            ' allocation.
            Dim S_Files() As String = New String(0) {}
            Dim S_Tmp As String

            If _DropURL Then
                S_Tmp = e.Data.GetData(DataFormats.Text).ToString
                ' Blanked so that the final branch below has a string to read in a URL drop.
                S_Files(0) = ""
            Else
                ' Replaces the one-element array with the full list of dropped paths, of which
                ' only the first is used below.
                S_Files = e.Data.GetData(DataFormats.FileDrop, False)
                S_Tmp = ""
            End If

            If CInt(_CbBx_Act_Start.SelectedValue) = 2 Then
                If _DropURL Then
                    _B_ActFile_Start.Tag = S_Tmp
                Else
                    _B_ActFile_Start.Tag = S_Files(0)
                End If
                _TT_Graf.SetToolTip(_B_ActFile_Start, _B_ActFile_Start.Tag)

                ' Copies the entry out, sets the field and stores it back, so later reads of the
                ' selected _Scd entry see the dropped value along with the button Tag.
                _WkStrct_Scd = _Scd(_SelIdx)
                _WkStrct_Scd._ActData1 = _B_ActFile_Start.Tag
                _Scd(_SelIdx) = _WkStrct_Scd

            ElseIf CInt(_CbBx_Act_End.SelectedValue) = 2 Then
                If _DropURL Then
                    _B_ActFile_End.Tag = S_Tmp
                Else
                    _B_ActFile_End.Tag = S_Files(0)
                End If
                _TT_Graf.SetToolTip(_B_ActFile_End, _B_ActFile_End.Tag)

                ' Same copy, change and store-back for _ActData2, which is what
                ' _CbB_Act_End_Changed reloads into the end button's Tag.
                _WkStrct_Scd = _Scd(_SelIdx)
                _WkStrct_Scd._ActData2 = _B_ActFile_End.Tag
                _Scd(_SelIdx) = _WkStrct_Scd

            Else
                ' In a URL drop S_Files(0) is the empty string set above, so the comment text is
                ' cleared.
                _TB_Comment.Text = S_Files(0)
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _TB_Comment_Leave
    '# 機能 : コメントフォーカスが外れたら不要な記号を除去
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _TB_Comment_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles _TB_Comment.Leave
        ' Each run of three backslashes in the comment becomes a single "|" when focus leaves. For
        ' example, a\\\b turns into a|b. The Contains check avoids rewriting Text when nothing
        ' changes.
        Try
            If _TB_Comment.Text.Contains("\\\") Then
                _TB_Comment.Text = _TB_Comment.Text.Replace("\\\", "|")
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _L_AllPic_Click
    '# 機能 : ファイル一覧表示
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _L_AllPic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _L_AllPic.Click
        Try
            ' The flags are set to the all-files state, day preview off, before _PreView is
            ' called.
            _DayPreview = False
            _AllPreview = True
            _PreView(True, False)

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _Item_MouseDown
    '# 機能 : 操作項目でマウス押下
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _Item_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) _
                       Handles _TglB_01.MouseDown, _TglB_02.MouseDown, _TglB_03.MouseDown, _TglB_04.MouseDown, _
                               _TglB_05.MouseDown, _TglB_06.MouseDown, _TglB_07.MouseDown, _TglB_08.MouseDown, _
                               _TglB_09.MouseDown, _TglB_10.MouseDown, _TglB_11.MouseDown, _TglB_12.MouseDown, _
                               _TglB_13.MouseDown, _TglB_14.MouseDown, _TglB_15.MouseDown, _TglB_16.MouseDown, _
                               _TglB_17.MouseDown, _TglB_18.MouseDown, _TglB_19.MouseDown, _TglB_20.MouseDown

        Dim RB As RadioButton

        ' Starts one press on an item toggle. A left press on a blank item arms memo entry for
        ' _Item_MouseUp. A left press on an item tagged below 90 arms dragging by recording the
        ' item's start point and the cursor's screen position for _Item_MouseMove. Any other
        ' button sets _DscdItemClk, so the matching release only clears flags.
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A drop, or a drag passing over, sets _DscdItemClk with no release here to clear
                ' it, so each left press starts afresh.
                _DscdItemClk = False
                RB = sender
                ' Trim makes a label made only of spaces count as blank.
                If Trim(RB.Text) = "" Then
                    _InMemoAdd = True
                Else
                    ' Items tagged 90 or above cannot be dragged, so their press only leads to the
                    ' release handling.
                    If CInt(RB.Tag) < 90 Then
                        _AlwDrg = True
                        ' The toggle's location is shifted by 450 in X and 0 in Y. For example, a
                        ' toggle at (10, 40) gives a start point of (460, 40).
                        _ItemStartPnt = RB.Location  '（PB座標系）
                        _ItemStartPnt.X += 450
                        _ItemStartPnt.Y += 0
                        ' Screen coordinates are taken from Cursor.Position both here and in
                        ' _Item_MouseMove, so the movement does not depend on which control raises
                        ' the events.
                        _MouStartPnt = System.Windows.Forms.Cursor.Position  '（Screen座標系）
                        _SelItemCd = RB.Tag          '    項目図形が移動するモード
                    End If
                End If
            Else
                _DscdItemClk = True
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _Item_MouseMove
    '# 機能 : 操作項目でマウスを動かされている
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _Item_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) _
                       Handles _TglB_01.MouseMove, _TglB_02.MouseMove, _TglB_03.MouseMove, _TglB_04.MouseMove, _
                               _TglB_05.MouseMove, _TglB_06.MouseMove, _TglB_07.MouseMove, _TglB_08.MouseMove, _
                               _TglB_09.MouseMove, _TglB_10.MouseMove, _TglB_11.MouseMove, _TglB_12.MouseMove, _
                               _TglB_13.MouseMove, _TglB_14.MouseMove, _TglB_15.MouseMove, _TglB_16.MouseMove, _
                               _TglB_17.MouseMove, _TglB_18.MouseMove, _TglB_19.MouseMove, _TglB_20.MouseMove

        Dim PNow As Point

        ' While a draggable press is held, each move places _ItemLoc at the recorded start point
        ' plus the cursor's screen movement since the press. It then calls _PB.Invalidate and sets
        ' _ItemDrag.
        Try
            ' マウスで操作項目ドラッグ中
            If _InMemoAdd Then Exit Sub

            ' A press on a blank item has already left above, so memo entry never drags.
            If _AlwDrg Then
                _ItemDrag = True

                ' 図形の座標を計算
                PNow = System.Windows.Forms.Cursor.Position  '     現在のカーソル座標（Screen座標系）
                ' For example, start point (460, 40), press at screen (800, 300) and cursor now at
                ' (830, 290) give _ItemLoc (490, 30).
                _ItemLoc.X = _ItemStartPnt.X + PNow.X - _MouStartPnt.X
                _ItemLoc.Y = _ItemStartPnt.Y + PNow.Y - _MouStartPnt.Y
                _PB.Invalidate()
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _Item_MouseUp
    '# 機能 : 操作項目でマウスが離された
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _Item_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) _
                       Handles _TglB_01.MouseUp, _TglB_02.MouseUp, _TglB_03.MouseUp, _TglB_04.MouseUp, _
                               _TglB_05.MouseUp, _TglB_06.MouseUp, _TglB_07.MouseUp, _TglB_08.MouseUp, _
                               _TglB_09.MouseUp, _TglB_10.MouseUp, _TglB_11.MouseUp, _TglB_12.MouseUp, _
                               _TglB_13.MouseUp, _TglB_14.MouseUp, _TglB_15.MouseUp, _TglB_16.MouseUp, _
                               _TglB_17.MouseUp, _TglB_18.MouseUp, _TglB_19.MouseUp, _TglB_20.MouseUp

        Dim RB As RadioButton
        Dim N As Integer


        ' Acts on the release of a press accepted by _Item_MouseDown. A blank item shows
        ' _Form_Cmnt and stores the text as a memo dated _SelDt. A labelled item tagged 20 or
        ' less, with an entry selected, sends an update for that entry's time span to _UpdScd.
        ' Otherwise the button is remembered, and the handler either enters memo paste mode (Tag
        ' above 20) or just records the item code.
        Try
            ' Releases after a non-left press, and releases during a drag over the items, stop
            ' here without any action.
            If _DscdItemClk Then Exit Sub

            RB = sender
            N = 0
            ' An empty Tag leaves N at 0; otherwise the Tag converts to Integer implicitly because
            ' Option Strict is Off.
            If RB.Tag.ToString <> "" Then N = RB.Tag

            If _InMemoAdd Then

                '   コメント入力画面をポップアップ
                _Form_Cmnt.Location = System.Windows.Forms.Cursor.Position
                _Form_Cmnt._T_Cmt.Text = ""
                ' ShowDialog blocks until the comment form closes, and only after that is
                ' _TB_Comment.Text checked.
                _Form_Cmnt.ShowDialog()

                '   キャンセル以外はメモに追加
                If _TB_Comment.Text <> "" Then
                    ' _SelDt is passed as both dates, and then memos, entries and the drawing are
                    ' refreshed in that order.
                    _AdMemo(_TB_Comment.Text, "", _SelDt, _SelDt)
                    _ReadMemo()
                    _ReadScd()  ' 開始終了シーンコード一覧作成
                    _Graf()
                End If

                '   貼り付けモードを解除
                RB.Checked = False

            Else
                ' Needs a selected entry, a Tag of at most 20 and a label. For example, Tag 5 with
                ' entry 3 selected calls _UpdScd with item code 5 and entry 3's _DtTm1 and _DtTm2,
                ' then resets the mode.
                If _SelIdx > -1 AndAlso N <= 20 AndAlso RB.Text <> "" Then
                    '   ブロックを追加
                    _SelItemCd = RB.Tag
                    _UpdScd(False, _NullDate, _NullDate, _SelItemCd, 0, 0, "", "", "", 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", False, True, False, False)
                    _ModeReset()
                Else
                    '[退避]
                    _PrvSelBtn = RB
                    ' Tags above 20 index the memo list with an offset of 90, so Tag 92 reads
                    ' _Memo(2).
                    If N > 20 Then
                        '    貼り付けモード
                        _InMemoCvt = True
                        '    開始値をテキストボックスへ
                        _GK = _GetKana(_Memo(N - 90)._Memo)
                        ' Only the first element from _GetKana is used. When _GetKana returns
                        ' Nothing, the comment keeps its current text, and that text is what
                        ' _RmvMemoTxt records.
                        If _GK IsNot Nothing Then _TB_Comment.Text = _GK(0)

                        '    メモ貼り付け時に開始・終了が一致の場合は
                        '    ブロックを削除するか判断するために覚えておく
                        _RmvMemoTxt = _TB_Comment.Text
                        ' Clears the action boxes, times, preset and both file buttons, so the
                        ' form holds only the memo text. Add is left as the only enabled button of
                        ' the three.
                        _CbBx_Act_Start.SelectedIndex = 0
                        _CbBx_Act_End.SelectedIndex = 0
                        _CbBx_Act_Start.Tag = ""
                        _CbBx_Act_End.Tag = ""
                        _UD_StartTime.IntTime = 0
                        _UD_StartTime.Tag = "0000"
                        _UD_EndTime.IntTime = 0
                        _UD_Preset.Value = 0
                        _B_ActFile_Start.Tag = ""
                        _B_ActFile_End.Tag = ""
                        _TT_Graf.SetToolTip(_Form_Graf._B_ActFile_Start, "")
                        _TT_Graf.SetToolTip(_Form_Graf._B_ActFile_End, "")

                        ' Item code 1 is used for the pasted memo.
                        _SelItemCd = 1
                        _B_Add.Enabled = True
                        _B_Upd.Enabled = False
                        _B_Del.Enabled = False
                    Else
                        _SelItemCd = RB.Tag
                    End If
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        Finally
            ' Finally also runs after the early Exit Sub and after an exception. So every press
            ' or drag ends with all four flags cleared for the next press (a drop gets no release).
            _DscdItemClk = False  '   操作項目前の状態に戻る
            _InMemoAdd = False
            _AlwDrg = False
            _ItemDrag = False
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _Item_DragEnter
    '# 機能 : 操作項目にファイルがドラッグされたときの処理
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _Item_DragEnter(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.DragEventArgs) _
                            Handles _TglB_01.DragEnter, _TglB_02.DragEnter, _TglB_03.DragEnter, _TglB_04.DragEnter, _
                                    _TglB_05.DragEnter, _TglB_06.DragEnter, _TglB_07.DragEnter, _TglB_08.DragEnter, _
                                    _TglB_09.DragEnter, _TglB_10.DragEnter, _TglB_11.DragEnter, _TglB_12.DragEnter, _
                                    _TglB_13.DragEnter, _TglB_14.DragEnter, _TglB_15.DragEnter, _TglB_16.DragEnter, _
                                    _TglB_17.DragEnter, _TglB_18.DragEnter, _TglB_19.DragEnter, _TglB_20.DragEnter
        ' Same format check as _T_Cmt_DragEnter, stored in the shared _DropURL. The flag set below
        ' is cleared by the Finally of the next item release, or by the next left press.
        Try
            If e.Data.GetDataPresent("UniformResourceLocator") OrElse e.Data.GetDataPresent("UniformResourceLocatorW") Then
                e.Effect = DragDropEffects.Copy
                _DropURL = True
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
                _DropURL = False
            Else
                e.Effect = DragDropEffects.None
            End If

            ' 操作項目へのドラッグ中は項目クリックの処理を止めておく
            _DscdItemClk = True

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _Item_DragDrop
    '# 機能 : 操作項目にファイルがドロップされたときの処理
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _Item_DragDrop(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.DragEventArgs) _
                            Handles _TglB_01.DragDrop, _TglB_02.DragDrop, _TglB_03.DragDrop, _TglB_04.DragDrop, _
                                    _TglB_05.DragDrop, _TglB_06.DragDrop, _TglB_07.DragDrop, _TglB_08.DragDrop, _
                                    _TglB_09.DragDrop, _TglB_10.DragDrop, _TglB_11.DragDrop, _TglB_12.DragDrop, _
                                    _TglB_13.DragDrop, _TglB_14.DragDrop, _TglB_15.DragDrop, _TglB_16.DragDrop, _
                                    _TglB_17.DragDrop, _TglB_18.DragDrop, _TglB_19.DragDrop, _TglB_20.DragDrop

        Dim S_Files() As String = New String(0) {}
        Dim S_Tmp As String
        Dim _RB As RadioButton
        Dim _Ext As String

        ' A URL drop becomes a memo titled "URL". Files whose extension is in _ExtList or
        ' _SPIExtList go to _DropFile, and any other file becomes a memo titled "File:" plus its
        ' name. Only the first file decides the type: on a match every dropped file goes to
        ' _DropFile, otherwise only the first becomes a memo.
        Try
            _RB = sender

            If _DropURL Then
                S_Tmp = e.Data.GetData(DataFormats.Text).ToString
                S_Files(0) = ""
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                S_Files = e.Data.GetData(DataFormats.FileDrop, False)
                S_Tmp = ""
            Else
                Exit Sub
            End If

            If _DropURL Then
                _AdMemo("URL", S_Tmp, _SelDt, _SelDt)
                _ReadMemo()
                _ReadScd()
                _Graf()
            Else
                ' The extension keeps its dot and is lower-cased before lookup. For example,
                ' Photo.JPG gives .jpg.
                _Ext = Path.GetExtension(S_Files(0)).ToLower
                If _ExtList.Contains(_Ext) OrElse _SPIExtList.Contains(_Ext) Then
                    ' _DayPreview is set before any file reaches _DropFile.
                    _DayPreview = True
                    For Each S As String In S_Files
                        _DropFile(S)
                    Next
                Else
                    ' For example, a dropped C:\docs\plan.txt with no listed extension adds the
                    ' memo "File:plan" with the full path as the second argument.
                    _AdMemo("File:" & Path.GetFileNameWithoutExtension(S_Files(0)), S_Files(0), _SelDt, _SelDt)
                    _ReadMemo()
                    _ReadScd()
                    _Graf()
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _TglB_SftPrv_Changed
    '# 機能 : 前シフトボタン
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _TglB_SftPrv_Changed(sender As Object, e As EventArgs) Handles _TglB_SftPrv.CheckedChanged
        ' Turning previous shift on turns next shift and chase off. Setting their Checked to False
        ' raises their own CheckedChanged handlers, which clear their flags, call _DtChg and reset
        ' their colours before this handler continues.
        Try
            _FrcShiftPrv = _TglB_SftPrv.Checked

            If _FrcShiftPrv Then
                _TglB_SftNxt.Checked = False
                _TglB_Chase.Checked = False
            End If

            _DtChg()

            ' The checked toggle turns cyan and the other two get the Control colour. Unchecking
            ' restores only this toggle's own colour.
            If _TglB_SftPrv.Checked Then
                _TglB_SftPrv.BackColor = Color.Cyan
                _TglB_SftNxt.BackColor = SystemColors.Control
                _TglB_Chase.BackColor = SystemColors.Control
            Else
                _TglB_SftPrv.BackColor = SystemColors.Control
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _TglB_SftNxt_Changed
    '# 機能 : 次シフトボタン
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _TglB_SftNxt_Changed(sender As Object, e As EventArgs) Handles _TglB_SftNxt.CheckedChanged
        ' Mirror of _TglB_SftPrv_Changed: turning next shift on turns previous shift and chase off
        ' through their own handlers, then _DtChg runs and the colours follow.
        Try
            _FrcShiftNxt = _TglB_SftNxt.Checked

            If _FrcShiftNxt Then
                _TglB_SftPrv.Checked = False
                _TglB_Chase.Checked = False
            End If

            _DtChg()

            If _TglB_SftNxt.Checked Then
                _TglB_SftNxt.BackColor = Color.Cyan
                _TglB_SftPrv.BackColor = SystemColors.Control
                _TglB_Chase.BackColor = SystemColors.Control
            Else
                _TglB_SftNxt.BackColor = SystemColors.Control
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _TglB_Chase_Changed
    '# 機能 : CHボタン
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _TglB_Chase_Changed(sender As Object, e As EventArgs) Handles _TglB_Chase.CheckedChanged
        ' Chase stays on only while the selected date is today. On any other date it is switched
        ' back off at once, which raises this handler again with Checked False. Turning chase on
        ' also clears both shift toggles and the auto shift option on _Form_Opt.
        Try
            _RqChase = _TglB_Chase.Checked

            ' For example, with _SelDt set to yesterday, checking chase ends with _RqChase False
            ' and the button in the Control colour.
            If _SelDt <> Today Then
                _TglB_Chase.Checked = False
                _RqChase = False
            End If
            If _RqChase Then
                _TglB_SftNxt.Checked = False
                _TglB_SftPrv.Checked = False
                _Form_Opt._ChkB_AutoShift.Checked = False
            End If

            _DtChg()

            If _TglB_Chase.Checked Then
                _TglB_Chase.BackColor = Color.Cyan
                _TglB_SftPrv.BackColor = SystemColors.Control
                _TglB_SftNxt.BackColor = SystemColors.Control
            Else
                _TglB_Chase.BackColor = SystemColors.Control
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '####################################################################################################
    '# 名称 : _CMS_Main_Opening
    '# 機能 : コンテキストメニュー表示前の準備
    '# 引数 : sender : イベントソース
    '#      : e : イベント引数
    '# 戻値 : 
    '####################################################################################################
    Private Sub _CMS_Main_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles _CMS_Main.Opening
        Dim Idx As Integer
        Dim Pnt As Point
        Dim I As Integer
        Dim Max As Integer

        ' Rebuilds the menu on every opening. All state-dependent items are disabled first, then
        ' enabled from the copy count, the templates, the block or gap under the cursor, recent
        ' comments and memos, and whether the day has blocks. The block under the cursor becomes
        ' the selection before the menu shows, so block actions apply to it.
        Try
            _CMSVis = True
            ' These two items follow their flags directly and are not touched by the defaults
            ' below.
            _MI_CopyPrvD.Enabled = _AlwYD
            _MI_StopMP3.Enabled = _InMP3

            _MI_Paste.Enabled = False
            _MI_CopyTmplt.Enabled = False
            _MI_AllPreview.Enabled = False
            _MI_BlkCopy.Enabled = False
            _MI_BlkCopy.Enabled = False
            _MI_BlkDel.Enabled = False
            _MI_BlkDel.Enabled = False
            _MI_BlkPreview.Enabled = False
            _MI_DayCopy.Enabled = False
            _MI_DayPreview.Enabled = False
            _MI_DelAll.Enabled = False
            _MI_FillGap.Enabled = False
            _MI_RegTmplt.Enabled = False
            _MI_Reverse.Enabled = False
            _MI_SelPic.Enabled = False
            _MI_MrgPrv.Enabled = False
            _MI_MrgNxt.Enabled = False
            _MI_Base_Prt.Enabled = False
            _MI_Base_Block.Enabled = False
            _MI_Base_SelComment.Enabled = False
            ' The submenu labels start at (0) and get their real counts only when their lists are
            ' filled further down.
            _MI_Base_SelComment.Text = "現在のブロックのコメントを選択 (0)"
            _MI_Base_SelBlock.Enabled = False
            _MI_Base_SelBlock.Text = "ブロック選択 (0)"
            _MI_Base_SelMemo1.Enabled = False
            _MI_Base_SelMemo1.Text = "メモ選択 (0)"

            ' Day and all preview are offered only when _Rq2Pain is set, and then follow _DayImg
            ' and _AllImg.
            If _Rq2Pain Then
                _MI_DayPreview.Enabled = _DayImg
                _MI_AllPreview.Enabled = _AllImg
            End If

            If _Form_Opt._CbBx_TMst.Items.Count > 0 Then
                _MI_CopyTmplt.Enabled = True
            End If

            If _CpyRq > 0 Then
                _MI_Paste.Enabled = True  ' 切り取ったブロックの貼付
            End If

            ' The recent comments are listed before the block check below reads their count, so
            ' the comment menu is enabled on the first opening too.
            _UsedCmntList()

            ' The screen cursor position is converted with _PB.PointToClient before it is passed
            ' to _Pnt2Block and _GapChk.
            Pnt = _PB.PointToClient(System.Windows.Forms.Cursor.Position) ' 現在の座標
            Idx = _Pnt2Block(Pnt.X, Pnt.Y)
            ' An index of -1 means no block lies at the point.
            If Idx > -1 Then
                _SelIdx = Idx
                _ItemSel(Idx)

                _MI_Base_Block.Enabled = True
                _MI_BlkCopy.Enabled = True      ' ブロックコピー
                _MI_BlkDel.Enabled = True       ' ブロック削除
                _MI_Reverse.Enabled = True
                _MI_SelPic.Enabled = True       ' 選択ブロックファイルを一発で選ぶ

                ' The comment submenu is enabled only when the cursor is over a block, although
                ' its items are filled below in either case.
                If _UseComment.Count > 0 Then
                    _MI_Base_SelComment.Enabled = True
                End If

                If _Scd(Idx)._Img Then
                    _MI_BlkPreview.Enabled = True  ' 選択ブロックプレビュー
                End If

                ' _CpyRqTime is left alone here: it holds the copied block's start (HHmm) until the
                ' paste, which may be chosen from a menu opened over another block.

                If (Idx > 0 AndAlso _
                    _Scd(Idx - 1)._DtTm2 = _Scd(Idx)._DtTm1) Then
                    ' Merging with the previous block needs the previous end to equal this start
                    ' exactly. For example, 09:00-10:00 followed by 10:00-11:00 qualifies, but a
                    ' start of 10:05 does not.
                    _MI_MrgPrv.Enabled = True
                End If
                ' The bound keeps Idx + 1 inside the list, and the same touching rule applies to
                ' the next block.
                If (Idx < _Scd.Count - 1 AndAlso _
                    _Scd(Idx + 1)._DtTm1 = _Scd(Idx)._DtTm2) Then
                    _MI_MrgNxt.Enabled = True
                End If
            Else
                ' Off any block the selection is cleared in both branches. Only a point inside a
                ' gap enables filling, and that point is kept in _FillPnt.
                If _GapChk(Pnt.X, Pnt.Y) Then
                    _SelIdx = -1
                    _ItemSel(-1)
                    _FillPnt = Pnt
                    _MI_FillGap.Enabled = True
                Else
                    _SelIdx = -1
                    _ItemSel(-1)
                End If
            End If
            ' Redraws after the selection may have changed.
            _Graf()

            '    テンプレート記録一覧作成
            _MI_CopyTmplt.DropDownItems.Clear()
            ' The template submenu is rebuilt each time with indices 0 through _TmpltCnt. Items
            ' are named _MI_CpyTmplt_00, _MI_CpyTmplt_01 and so on, and all share the _TmpltClick
            ' handler.
            For I = 0 To _TmpltCnt
                _MI_CopyTmplt.DropDownItems.Add(_Tmplt(I)._TmpltName)
                _MI_CopyTmplt.DropDownItems(I).Name = "_MI_CpyTmplt_" & I.ToString("00")
                AddHandler _MI_CopyTmplt.DropDownItems(I).Click, AddressOf _TmpltClick
            Next

            '    使用中シーンコード情報一覧からコメントを取得
            _MI_Base_SelComment.DropDownItems.Clear()
            If _UseComment.Count > 0 Then
                ' At most 20 entries are listed. For example, a list of 25 gives Max 19 and the
                ' label (20), while a list of 3 gives Max 2 and the label (3).
                If _UseComment.Count > 20 Then Max = 19 Else Max = _UseComment.Count - 1
                _MI_Base_SelComment.Text = "現在のブロックのコメントを選択 (" & (Max + 1).ToString & ")"
                For I = 0 To Max
                    _MI_Base_SelComment.DropDownItems.Add(_UseComment(I))
                    _MI_Base_SelComment.DropDownItems(I).Name = "_MI_SelCmt_" & I.ToString("00")
                    AddHandler _MI_Base_SelComment.DropDownItems(I).Click, AddressOf _WordClick1
                Next
            End If

            '    使用中シーンコード情報一覧からメモ項目を取得
            _MI_Base_SelMemo1.DropDownItems.Clear()
            ' _UsedMemoList runs after the submenu is cleared and before _UseMemo is read. Unlike
            ' the comment submenu, this one is enabled without needing a block under the cursor.
            _UsedMemoList()
            If _UseMemo.Count > 0 Then
                ' Same cap of 20 items as the comment submenu, each named with a two-digit index
                ' and sharing _WordClick2.
                If _UseMemo.Count > 20 Then Max = 19 Else Max = _UseMemo.Count - 1
                _MI_Base_SelMemo1.Enabled = True
                _MI_Base_SelMemo1.Text = "メモ選択 (" & (Max + 1).ToString & ")"
                For I = 0 To Max
                    _MI_Base_SelMemo1.DropDownItems.Add(_UseMemo(I))
                    _MI_Base_SelMemo1.DropDownItems(I).Name = "_MI_SelMemo1_" & I.ToString("00")
                    AddHandler _MI_Base_SelMemo1.DropDownItems(I).Click, AddressOf _WordClick2
                Next
            End If

            ' One submenu item is added per block, labelled with _TimeS1 and _TimeS2 in 00:00
            ' form. For example, 930 and 1045 give 09:30-10:45. The block just selected from the
            ' cursor is shown checked.
            If _ScdCnt > 0 Then  ' ブロックあり
                _MI_Base_SelBlock.Enabled = True
                _MI_Base_SelBlock.Text = "ブロック選択 (" & _ScdCnt.ToString & ")"
                _MI_DayCopy.Enabled = True   ' 一日複写
                _MI_DelAll.Enabled = True    ' 一日全削
                _MI_RegTmplt.Enabled = True  ' テンプレートに登録
                _MI_Base_Prt.Enabled = True  ' 一日印刷
                _MI_Base_SelBlock.DropDownItems.Clear()
                '    現在のブロック一覧
                For I = 0 To _ScdCnt - 1
                    _MI_Base_SelBlock.DropDownItems.Add(_Scd(I)._TimeS1.ToString("00:00") & _
                                                        "-" & _Scd(I)._TimeS2.ToString("00:00"))
                    _MI_Base_SelBlock.DropDownItems(I).Name = "_MI_SelBlk_" & I.ToString("00")
                    If I = _SelIdx Then
                        CType(_MI_Base_SelBlock.DropDownItems(I), ToolStripMenuItem).Checked = True
                    End If
                    AddHandler _MI_Base_SelBlock.DropDownItems(I).Click, AddressOf _SelBlock
                Next
            ElseIf _MemoCnt > 0 Then
                _MI_Base_Prt.Enabled = True  ' メモがあれば一日印刷
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Class
