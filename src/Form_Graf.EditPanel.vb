' Edits one day's schedule entries and moves between days. On load it fills the start and end
' action combo boxes with "code,label" strings and starts the background graph painter. The add,
' update and delete buttons pass the time controls, the action codes, the file buttons' Tag
' values, the comment and the preset value to _AdScd, _UpdScd or _DelScd, then reselect an entry.
' The selected entry is _Scd(_SelIdx), which the file, sub-data and combo handlers also read and
' write. The drag handlers share _DropURL: DragEnter sets it and the DragDrop that follows reads
' it.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Data.SQLite
Imports WMPLib
Imports Microsoft.Win32

Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception here goes only to _LogOut, so a failure leaves the rest of the setup undone
    ''' without telling the user.
    ''' </summary>
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'ドラッグ＆ドロップを受け付ける
            _PB.AllowDrop = True

            '設定
            _L_TimeDisp.Text = String.Format("{0:HH時mm分}", Now)
            ' _SelDt is compared with Today, which has a midnight time part, so a _SelDt that
            ' carries a time of day counts as not today.
            If _SelDt = Today Then
                _TglB_Chase.Visible = True
            Else
                _TglB_Chase.Visible = False   '過去、当日以外は追っかけ表示なしとする
            End If

            With _CbBx_Act_Start
                ' The number before the comma is the action code that the other handlers read back
                ' through SelectedValue and test: 2 file run, 6 advance notice, 8 sleep with
                ' resume. The list is ordered for display, not by code.
                .AddRange(New Object() {"0,何もしない", "9,アラーム音", "3,メッセージ", "6,～分前に予告", "1,MP3再生", "2,ファイル実行", "7,スリープ", "8,スリープ(復帰)", "5,再起動", "4,シャットダウン"})
            End With
            With _CbBx_Act_End
                ' This list is the start list without code 6, so the advance notice can only be a
                ' start action.
                .AddRange(New Object() {"0,何もしない", "9,アラーム音", "3,メッセージ", "1,MP3再生", "2,ファイル実行", "7,スリープ", "8,スリープ(復帰)", "5,再起動", "4,シャットダウン"})
            End With

            'Graf線描Thread再開
            _BGW_Pnt.RunWorkerAsync()

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a new entry built from the panel. The three branches differ only in which action-data
    ''' argument carries the resume time instead of a file button's Tag.
    ''' </summary>
    Private Sub _B_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Add.Click
        Try

            _InSelect = False

            ' The start action is tested first, so when both actions are 8 only the start slot
            ' gets the resume time and the end slot keeps the end button's Tag. IntTime \ 100
            ' drops the last two digits before formatting. For example, 73000 becomes 730, which
            ' the "00:00" pattern writes as 07:30.
            If CInt(_CbBx_Act_Start.SelectedValue) = 8 Then
                'スリープ(復帰)
                _AdScd(_UD2DtTm(_UD_StartTime), _UD2DtTm(_UD_EndTime), _SelItemCd, CInt(_CbBx_Act_Start.SelectedValue), CInt(_CbBx_Act_End.SelectedValue), (_UD_Resume.IntTime \ 100).ToString("00:00"), CStr(_B_ActFile_End.Tag), _TB_Comment.Text, Convert.ToInt32(_UD_Preset.Value), "")
            ElseIf CInt(_CbBx_Act_End.SelectedValue) = 8 Then
                'スリープ(復帰)
                _AdScd(_UD2DtTm(_UD_StartTime), _UD2DtTm(_UD_EndTime), _SelItemCd, CInt(_CbBx_Act_Start.SelectedValue), CInt(_CbBx_Act_End.SelectedValue), CStr(_B_ActFile_Start.Tag), (_UD_Resume.IntTime \ 100).ToString("00:00"), _TB_Comment.Text, Convert.ToInt32(_UD_Preset.Value), "")
            Else
                _AdScd(_UD2DtTm(_UD_StartTime), _UD2DtTm(_UD_EndTime), _SelItemCd, CInt(_CbBx_Act_Start.SelectedValue), CInt(_CbBx_Act_End.SelectedValue), CStr(_B_ActFile_Start.Tag), CStr(_B_ActFile_End.Tag), _TB_Comment.Text, Convert.ToInt32(_UD_Preset.Value), "")
            End If

            'MemoをScheduleに変換した場合
            If _InMemoCvt Then
                '元Memoを削除
                _DelMemo(_RmvMemoTxt)
            End If
            ' This is cleared whether or not a conversion happened, so a later add cannot delete a
            ' memo a second time.
            _InMemoCvt = False

            ' Here _ItemSel gets the start date-time just entered, while the update and delete
            ' handlers pass an index.
            _ItemSel(_UD2DtTm(_UD_StartTime))

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the selected entry. The stored _DtTm1 and _DtTm2 of the entry go to _UpdScd next to
    ''' the new values from the controls. _DelScd takes the same pair. The leading True and the four
    ''' trailing False values set this call apart from the sub-data calls, which pass False first
    ''' and True last.
    ''' </summary>
    Private Sub _B_Upd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Upd.Click
        Dim wkIdx As Integer

        Try

            _InSelect = False

            ' With no valid selection the handler stops here, after _InSelect has already been
            ' cleared.
            If _SelIdx < 0 OrElse _SelIdx > _Scd.Count - 1 Then
                Exit Sub
            End If

            ' _SelIdx is copied before _UpdScd runs, and the copy is what _ItemSel gets
            ' afterwards.
            wkIdx = _SelIdx

            If CInt(_CbBx_Act_Start.SelectedValue) = 8 Then
                'スリープ(復帰)
                _UpdScd(True, _UD2DtTm(_UD_StartTime), _UD2DtTm(_UD_EndTime), _SelItemCd, CInt(_CbBx_Act_Start.SelectedValue), CInt(_CbBx_Act_End.SelectedValue), (_UD_Resume.IntTime \ 100).ToString("00:00"), _B_ActFile_End.Tag.ToString, _TB_Comment.Text, Convert.ToInt32(_UD_Preset.Value), _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", False, False, False, False)
            ElseIf CInt(_CbBx_Act_End.SelectedValue) = 8 Then
                'スリープ(復帰)
                _UpdScd(True, _UD2DtTm(_UD_StartTime), _UD2DtTm(_UD_EndTime), _SelItemCd, CInt(_CbBx_Act_Start.SelectedValue), CInt(_CbBx_Act_End.SelectedValue), _B_ActFile_Start.Tag.ToString, (_UD_Resume.IntTime \ 100).ToString("00:00"), _TB_Comment.Text, Convert.ToInt32(_UD_Preset.Value), _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", False, False, False, False)
            Else
                _UpdScd(True, _UD2DtTm(_UD_StartTime), _UD2DtTm(_UD_EndTime), _SelItemCd, CInt(_CbBx_Act_Start.SelectedValue), CInt(_CbBx_Act_End.SelectedValue), _B_ActFile_Start.Tag.ToString, _B_ActFile_End.Tag.ToString, _TB_Comment.Text, Convert.ToInt32(_UD_Preset.Value), _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", False, False, False, False)
            End If

            _ItemSel(wkIdx)

            '次設定可能状態
            _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    Private Sub _B_Del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Del.Click
        Try

            _InSelect = False

            If _SelIdx < 0 OrElse _SelIdx > _Scd.Count - 1 Then
                Exit Sub
            End If

            ' The entry is found by its stored start and end date-times, not by its index.
            _DelScd(_Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2)

            ' An index of -1 leaves no entry selected after the delete.
            _ItemSel(-1)

            '次設定可能状態
            _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works only while the start action is 2. The shared file dialog from _Form_Base opens on the
    ''' current Tag. On OK, the Tag, the tooltip and _ActData1 of the selected entry in _Scd all
    ''' take the chosen path.
    ''' </summary>
    Private Sub _B_ActFile_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_ActFile_Start.Click
        Dim wkScd As _ScdStrct

        Try
            If CInt(_CbBx_Act_Start.SelectedValue) = 2 Then
                'ファイル選択
                _Form_Base._OFD.FileName = CStr(_B_ActFile_Start.Tag)   'ファイル名　初期設定
                If _Form_Base._OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                    _B_ActFile_Start.Tag = _Form_Base._OFD.FileName   'ファイル選択された場合、セットされる
                    _TT_Graf.SetToolTip(_B_ActFile_Start, CStr(_B_ActFile_Start.Tag))
                    ' The entry is copied out, changed and written back. A field changed on the
                    ' copy that the indexer returns for a structure element would otherwise be
                    ' lost.
                    wkScd = _Scd(_SelIdx)                      '構造体は　read only
                    wkScd._ActData1 = CStr(_B_ActFile_Start.Tag)
                    _Scd(_SelIdx) = wkScd
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the start button, but for the end action, and it writes _ActData2.
    ''' </summary>
    Private Sub _B_ActFile_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_ActFile_End.Click
        Dim wkScd As _ScdStrct

        Try
            If CInt(_CbBx_Act_End.SelectedValue) = 2 Then
                'ファイル選択
                _Form_Base._OFD.FileName = CStr(_B_ActFile_End.Tag)   'ファイル名　初期設定
                If _Form_Base._OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                    _B_ActFile_End.Tag = _Form_Base._OFD.FileName   'ファイル選択された場合、セットされる
                    _TT_Graf.SetToolTip(_B_ActFile_End, CStr(_B_ActFile_End.Tag))
                    wkScd = _Scd(_SelIdx)                      '構造体は　read only
                    wkScd._ActData2 = CStr(_B_ActFile_End.Tag)
                    _Scd(_SelIdx) = wkScd
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The item's _ItemSub value picks the editor: 1 a check box, 2 a number, 3 text. _Item is
    ''' indexed with the entry's _Item minus one, so item codes start at 1. Each dialog opens at
    ''' screen point (5,117) of _P_Setting. _UpdScd gets zeros and empty strings for everything
    ''' except the entry's date-times and the new sub-data.
    ''' </summary>
    Private Sub _B_SubData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_SubData.Click
        Dim wkPnt As Point
        Dim wkSubData As String

        Try

            'Subデータ追加
            wkPnt = New Point(5, 117)

            'Item毎に読込み
            Select Case _Item(_Scd(_SelIdx)._Item - 1)._ItemSub
                ' The value is stored as "Yes" or "No". The read lowercases it first, so any
                ' casing of yes ticks the box, and any other text, including empty, leaves it
                ' clear.
                Case 1
                    'True/False
                    _Form_Sub_Bool._ChkB_Sub.Text = _Item(_Scd(_SelIdx)._Item - 1)._ItemSubTxt
                    If _Scd(_SelIdx)._SubData.ToLower = "yes" Then
                        _Form_Sub_Bool._ChkB_Sub.Checked = True
                    Else
                        _Form_Sub_Bool._ChkB_Sub.Checked = False
                    End If

                    _Form_Sub_Bool.Location = _P_Setting.PointToScreen(wkPnt)
                    ' The dialog is narrowed to the width of its check box.
                    _Form_Sub_Bool.Width = _Form_Sub_Bool._ChkB_Sub.Width
                    ' Esc (Cancel) keeps the stored value, as the double-click does.
                    If _Form_Sub_Bool.ShowDialog() <> DialogResult.Cancel Then

                        ' Only this Boolean case reloads the month afterwards; the numeric and
                        ' text cases do not call _ReadMonth.
                        If _Form_Sub_Bool._ChkB_Sub.Checked Then wkSubData = "Yes" Else wkSubData = "No"
                        'SubData更新
                        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", "", 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, wkSubData, False, False, False, True)

                        '月の再読込み(Main_Graf更新)
                        _ReadMonth(False)
                    End If

                ' The up-down control goes just right of the label, and the form is made 100
                ' pixels wider than the label.
                Case 2
                    'Numeric
                    _Form_Sub_Num._L_Sub.Text = _Item(_Scd(_SelIdx)._Item - 1)._ItemSubTxt
                    ' The stored sub-data is text, so it passes through _ChgInt before it becomes
                    ' the up-down's value.
                    _Form_Sub_Num._UD_Sub.Value = _ChgInt(_Scd(_SelIdx)._SubData)
                    _Form_Sub_Num._UD_Sub.Location = New Point(_Form_Sub_Num._L_Sub.Width, 0)
                    _Form_Sub_Num.Location = _P_Setting.PointToScreen(wkPnt)
                    _Form_Sub_Num.Width = _Form_Sub_Num._L_Sub.Width + 100
                    If _Form_Sub_Num.ShowDialog() <> DialogResult.Cancel Then
                        'SubData更新
                        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", "", 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, _Form_Sub_Num._UD_Sub.Value.ToString, False, False, False, True)
                    End If

                ' Same layout as the numeric case, but the form gets 200 extra pixels for the text
                ' box.
                Case 3
                    'Text
                    _Form_Sub_Text._L_Sub.Text = _Item(_Scd(_SelIdx)._Item - 1)._ItemSubTxt
                    _Form_Sub_Text._TB_Sub.Text = _Scd(_SelIdx)._SubData
                    _Form_Sub_Text._TB_Sub.Location = New Point(_Form_Sub_Text._L_Sub.Width, 0)
                    _Form_Sub_Text.Location = _P_Setting.PointToScreen(wkPnt)
                    _Form_Sub_Text.Width = _Form_Sub_Text._L_Sub.Width + 200
                    If _Form_Sub_Text.ShowDialog() <> DialogResult.Cancel Then
                        'SubData更新
                        _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", "", 0, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, _Form_Sub_Text._TB_Sub.Text, False, False, False, True)
                    End If

            End Select

            '次設定モード
            _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selection back one day. Holding Ctrl also sets _OvrRdFrcWrt before the move.
    ''' </summary>
    Private Sub _B_Prv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Prv.Click
        Try
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                _OvrRdFrcWrt = True    'Form_SchedulerのOverRide強制書込み
            End If

            ' _SelDtBack is kept equal to the new _SelDt.
            _SelDt = DateAdd(DateInterval.Day, -1, _SelDt)    'Event Loopでみる
            _SelDtBack = _SelDt

            _Form_Cal._Cal.ActiveDate = _SelDt

            ' The new month is compared with _PrvMon, the month recorded by the last navigation.
            ' Only a change triggers the calendar update and the month reload. StartYM is year
            ' times 100 plus month, so the month sits in the last two digits.
            If _SelDt.Month <> _PrvMon Then
                'Calendar上、月が変わった
                _Form_Cal._Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month    'これは、Calenderの月を追っかける
                _MonthChgd = True
                _ReadMonth(True)    'Calenderの年月から算出 (_Form_Cal._Cal.StartYM)
            End If
            ' These are recorded after the check, so the next click compares against the date just
            ' reached.
            _PrvMon = _SelDt.Month
            _PrvYear = _SelDt.Year

            '一画面の日付（月)を跨った場合の再表示
            _DtChg()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the previous-day handler, but moves forward one day.
    ''' </summary>
    Private Sub _B_Nxt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _B_Next.Click
        Try
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                _OvrRdFrcWrt = True    'Form_SchedulerのOverRide強制書込み
            End If

            _SelDt = DateAdd(DateInterval.Day, 1, _SelDt)
            _SelDtBack = _SelDt

            _Form_Cal._Cal.ActiveDate = _SelDt

            If _SelDt.Month <> _PrvMon Then
                'Calendar上、月が変わった
                _Form_Cal._Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month    'これは、Calenderの月を追っかける
                _MonthChgd = True
                _ReadMonth(True)    'Calenderの年月から算出 (_Form_Cal._Cal.StartYM)

            End If
            _PrvMon = _SelDt.Month
            _PrvYear = _SelDt.Year

            '一画面の日付（月)を跨った場合の再表示
            _DtChg()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub


    ''' <summary>
    ''' URL formats are tested before FileDrop, so data that offers both is treated as a URL. Any
    ''' other data is refused with no drop effect.
    ''' </summary>
    Private Sub _B_ActFile_Start_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _B_ActFile_Start.DragEnter

        Try

            If e.Data.GetDataPresent("UniformResourceLocator") OrElse e.Data.GetDataPresent("UniformResourceLocatorW") Then

                'URLをドロップ
                e.Effect = DragDropEffects.Copy

                'D&Dデータ チェック用
                _DropURL = True

            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then

                'アプリケーションファイルをドロップ
                'D&Dデータ チェック用
                e.Effect = DragDropEffects.Copy

                ' _DropURL is shared by both buttons and by both DragDrop handlers, and it holds
                ' only the result of the latest DragEnter.
                _DropURL = False

            Else
                e.Effect = DragDropEffects.None

            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Stores a dropped URL's text, or the first path of a dropped file list, as the start button's
    ''' Tag. The tooltip and _ActData1 of the selected entry follow it. Only the first of several
    ''' dropped files is kept.
    ''' </summary>
    Private Sub _B_ActFile_Start_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _B_ActFile_Start.DragDrop

        ' The array starts with one element, so the URL path can set Files(0) even though no file
        ' list is read.
        Dim Files(0) As String
        Dim Url As String

        Try

            If _DropURL Then
                Url = e.Data.GetData(DataFormats.Text).ToString()
                Files(0) = ""
            Else
                Files = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
                Url = ""
            End If

            If _DropURL Then
                _B_ActFile_Start.Tag = Url
            Else
                _B_ActFile_Start.Tag = Files(0)
            End If

            'ToolTip
            _TT_Graf.SetToolTip(_B_ActFile_Start, CStr(_B_ActFile_Start.Tag))

            ' Uses the form-level _WkStrct_Scd for the copy-and-write-back, not a local variable.
            _WkStrct_Scd = _Scd(_SelIdx)                      '構造体は　read only
            _WkStrct_Scd._ActData1 = CStr(_B_ActFile_Start.Tag)
            _Scd(_SelIdx) = _WkStrct_Scd


        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same checks as the start button's DragEnter. It sets the same _DropURL flag.
    ''' </summary>
    Private Sub _B_ActFile_End_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _B_ActFile_End.DragEnter

        Try
            If e.Data.GetDataPresent("UniformResourceLocator") OrElse e.Data.GetDataPresent("UniformResourceLocatorW") Then

                'URLをドロップ
                e.Effect = DragDropEffects.Copy

                'D&Dデータ チェック用
                _DropURL = True

            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then

                'アプリケーションファイルをドロップ
                'D&Dデータ チェック用
                e.Effect = DragDropEffects.Copy

                _DropURL = False

            Else
                e.Effect = DragDropEffects.None

            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the start drop, but it fills the end button's Tag and _ActData2.
    ''' </summary>
    Private Sub _B_ActFile_End_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _B_ActFile_End.DragDrop

        Dim Files(0) As String
        Dim Url As String

        Try

            If _DropURL Then
                Url = e.Data.GetData(DataFormats.Text).ToString()
                Files(0) = ""
            Else
                Files = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
                Url = ""
            End If

            If _DropURL Then
                _B_ActFile_End.Tag = Url
            Else
                _B_ActFile_End.Tag = Files(0)
            End If

            'ToolTip
            _TT_Graf.SetToolTip(_B_ActFile_End, CStr(_B_ActFile_End.Tag))

            _WkStrct_Scd = _Scd(_SelIdx)                      '構造体は　read only
            _WkStrct_Scd._ActData2 = CStr(_B_ActFile_End.Tag)
            _Scd(_SelIdx) = _WkStrct_Scd


        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every optional control is disabled first, and only the one that matches the new start action
    ''' is re-enabled. With no selection, the controls are left unchanged.
    ''' </summary>
    Private Sub _CbB_Act_Start_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _CbBx_Act_Start.SelectedIndexChanged

        Try
            If _SelIdx < 0 Then
                Exit Sub
            End If

            '初期化 すべて使用不可
            _B_ActFile_Start.Enabled = False
            ' The resume control is enabled only in the Case Else branch. So while the start
            ' action is 2 or 6, it stays disabled even if the end action is 8.
            _UD_Resume.Enabled = False
            _UD_Preset.Enabled = False

            Select Case CInt(_CbBx_Act_Start.SelectedValue)
                Case 2
                    'ファイル実行
                    _B_ActFile_Start.Enabled = True
                    ' The bounds check keeps an out-of-range _SelIdx from reading _Scd. In that
                    ' case the Tag keeps its previous value.
                    If _Scd.Count > 0 AndAlso _SelIdx < _Scd.Count Then
                        _B_ActFile_Start.Tag = _Scd(_SelIdx)._ActData1
                        _TT_Graf.SetToolTip(_B_ActFile_Start, CStr(_B_ActFile_Start.Tag))   '_AD_Add_Ext_Clickとともに、Tooltip二重設定避ける
                    End If
                Case 6
                    'n分前に予告
                    _UD_Preset.Enabled = True
                Case Else
                    '復帰時間設定enable
                    If CInt(_CbBx_Act_Start.SelectedValue) = 8 OrElse CInt(_CbBx_Act_End.SelectedValue) = 8 Then
                        _UD_Resume.Enabled = True
                        If _Scd.Count > 0 AndAlso _SelIdx < _Scd.Count Then
                            If CInt(_CbBx_Act_Start.SelectedValue) = 8 Then
                                'スリープ復旧時間 : 前項目
                                _UD_Resume.IntTime = _ChgInt(_Scd(_SelIdx)._ActData1.Replace(":", "")) * 100
                            ElseIf CInt(_CbBx_Act_End.SelectedValue) = 8 Then
                                'スリープ復旧時間 : 後項目
                                _UD_Resume.IntTime = _ChgInt(_Scd(_SelIdx)._ActData2.Replace(":", "")) * 100
                            End If
                        End If
                    End If
            End Select

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Class
