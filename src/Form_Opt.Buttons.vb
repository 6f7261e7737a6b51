' Sets up the options form on load and handles its buttons, drag-and-drop and check boxes, copying
' control values into shared fields and calling routines kept elsewhere in the partial class. Many
' save handlers follow one order: write to file or database, read back, then _ModeReset, so
' in-memory state matches what was stored. The two ReadMe search handlers share _Str and _Fnd, so
' next and previous continue from each other. Every handler wraps its work in Try/Catch and passes
' any exception to _LogOut, so a failure never leaves the event unhandled.
Option Strict Off
Option Explicit On

Imports OzUtil
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.SystemIcons
Imports System.Drawing
Imports OzCalendar
Imports System.Text.RegularExpressions '20130407

Partial Public Class Form_Opt
    Inherits System.Windows.Forms.Form

#Region "フォームイベント処理"

    ''' <summary>
    ''' Runs once when the form loads: fixed splitter widths, combo contents for actions, owner
    ''' drawing for the task list, and reselecting the remembered task.
    ''' </summary>
    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Splitter distances are pixel widths of the left panes; the four 430 values give
            ' those tabs the same layout.
            _SC_MTmp.SplitterDistance = 270
            _SC_STmp.SplitterDistance = 214

            _SC_SplD.SplitterDistance = 430
            _SC_Cal.SplitterDistance = 430
            _SC_Memo.SplitterDistance = 430
            _SC_ReadMe.SplitterDistance = 430

            'AMPM表示なし
            _UD_StartTime_STmp.IntTime = 0
            ' Zero start and end times for the template detail editors, matching the note that no
            ' AM/PM display is used.
            _UD_EndTime_STmp.IntTime = 0

            'Act_Task Cmb項目設定
            _CbBx_Act_Task.AddRange(
                    {
                    "0,何もしない",
                    "9,アラーム音",
                    "3,メッセージ",
                    "1,MP3再生",
                    "2,ファイル実行",
                    "7,スリープ",
                    "8,スリープ(復帰)",
                    "5,再起動",
                    "4,シャットダウン"
                    })

            'テンプレート1件明細Cmb項目設定
            _CbBx_BgnAct_STmp.AddRange(
                    {
                    "0,何もしない",
                    "9,アラーム音",
                    "3,メッセージ",
                    "6,～分前に予告",
                    "1,MP3再生",
                    "2,ファイル実行",
                    "7,スリープ",
                    "8,スリープ(復帰)",
                    "5,再起動",
                    "4,シャットダウン"
                    })

            _CbBx_EndAct_STmp.AddRange(
                    {
                    "0,何もしない",
                    "9,アラーム音",
                    "3,メッセージ",
                    "1,MP3再生",
                    "2,ファイル実行",
                    "7,スリープ",
                    "8,スリープ(復帰)",
                    "5,再起動",
                    "4,シャットダウン"
                    })


            ' Owner drawing means a DrawItem handler has to paint the rows; the list shows nothing
            ' of its own.
            _LB_Task_Set.DrawMode = DrawMode.OwnerDrawFixed

            ' Only reselects when tasks exist and _SelTask is not negative, so an empty list or a
            ' -1 index never sets SelectedIndex out of range.
            If _TaskList.Count > 0 AndAlso 0 <= _SelTask Then
                _LB_Task_Set.SelectedIndex = _SelTask
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "フォームボタン処理"

    ''' <summary>
    ''' Saves settings first, then asks for the graph view in place of the options view; _ChgDspMode
    ''' acts on the request flags set here.
    ''' </summary>
    Private Sub _B_OK_Click(ByVal sender As System.Object,
                            ByVal e As System.EventArgs)

        Try
            Call _WrtIni()

            ' In two-pane mode only the option pane is cleared; in one-pane mode the calendar and
            ' list requests are cleared too, so the graph is the only view left requested.
            If _Rq2Pain Then
                _RqGraf2P = True
                _RqOpt2P = False
            Else
                _RqGraf1P = True
                _RqOpt1P = False
                _RqCal1P = False
                _RqList1P = False
            End If
            Call _ChgDspMode()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick the MP3 folder; the playlist is rebuilt only when the dialog returns OK.
    ''' </summary>
    Private Sub _B_Mp3Folder_Click(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles _B_MP3Folder.Click
        Try

            ' Opens the dialog at the current folder so the user starts from the present setting.
            _FBDlg.SelectedPath = _TB_MP3Folder.Text
            If _FBDlg.ShowDialog() = DialogResult.OK Then
                _TB_MP3Folder.Text = _FBDlg.SelectedPath
                _MP3Folder = _TB_MP3Folder.Text
                Call _Make_MP3List()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the database folder and works out the schema version from which file is there, newest
    ''' name checked first.
    ''' </summary>
    Private Sub _B_DBPlace_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles _B_DBPlace.Click
        Try
            _FBDlg.SelectedPath = _TB_DBPlace.Text
            If _FBDlg.ShowDialog() = DialogResult.OK Then


                _TB_DBPlace.Text = _FBDlg.SelectedPath

                _DBPlace = _TB_DBPlace.Text
                ' Order matters: if several files exist, the highest version wins, e.g. a folder
                ' with both the 6 and 7 files gives _DBVer 7.
                If System.IO.File.Exists(_DBPlace & "\OzScheduler7.sqlite") = True Then
                    _DBVer = 7
                ElseIf System.IO.File.Exists(_DBPlace & "\OzScheduler6.sqlite") = True Then
                    _DBVer = 6
                ElseIf System.IO.File.Exists(_DBPlace & "\OzScheduler5.sqlite") = True Then
                    _DBVer = 5
                ElseIf System.IO.File.Exists(_DBPlace & "\OzScheduler.sqlite") = True Then
                    _DBVer = 5
                    System.IO.File.Move(_DBPlace & "\OzScheduler.sqlite", _DBPlace & "\OzScheduler5.sqlite")

                Else
                    ' With no file found the version is 0, so the connection string names
                    ' OzScheduler0.sqlite.
                    _DBVer = 0
                    MsgBox("データベースファイルがありません")
                End If
                ' Example: folder X holding OzScheduler6.sqlite gives Data
                ' Source=X\OzScheduler6.sqlite; New=False tells the SQLite provider not to create
                ' a new file.
                _DBStr = "Version=3;Data Source=" & _DBPlace & "\OzScheduler" & _DBVer.ToString & ".sqlite;New=False;Compress=True;"

                _L_DBVer.Text = "DB Ver = " & _DBVer.ToString

            End If

            ' Runs whether or not the dialog returned OK, so screens are reset even when the
            ' folder is unchanged.
            Call _ModeReset()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'デフォルトメモ更新
    Private Sub _B_Upd_DftMemo_Click(ByVal sender As System.Object,
                                     ByVal e As System.EventArgs) _
                                     Handles _B_Upd_DftMemo.Click


        Try
            ' Append is False, so the file is overwritten each time; code page 932 is the Japanese
            ' encoding passed to GetEncoding.
            Using _Fp As StreamWriter = New StreamWriter(_MyPath & "\DefaultMemo.txt",
                                                          False,
                                                          System.Text.Encoding.GetEncoding(932))

                ' WriteLine adds a trailing newline after the memo text.
                _Fp.WriteLine(_TB_DftMemo.Text)
            End Using

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'HoliD更新
    Private Sub _B_Upd_HoliD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Upd_HoliD.Click
        ' Saving then reading back means the holiday data in memory comes from the file just
        ' written, not straight from the text box.
        Try
            Call _Write_HoliD()
            Call _Read_Holid()
            Call _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'SpecialD更新
    Private Sub _B_Upd_SplD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Upd_SplD.Click
        ' Same write, re-read, reset order as the holiday button.
        Try
            Call _Write_SpecialD()
            Call _Read_SpecialD()
            Call _ModeReset()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    '商品マスタ更新
    Private Sub _B_Upd_Item_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) _
                              Handles _B_Upd_Item.Click
        ' Saves the item master grid, then reloads it and resets the screens.
        Try

            ' Moving CurrentCell makes the DataGridView end any open edit, so a value still being
            ' typed reaches the grid before _UpdItem reads it; the target column is 5 below
            ' version 7 and 7 from version 7 on, in row 19.
            If (_DBVer < 7 AndAlso _DGV_Item.CurrentCell IsNot _DGV_Item.Item(5, 19)) OrElse
               (6 < _DBVer AndAlso _DGV_Item.CurrentCell IsNot _DGV_Item.Item(7, 19)) Then

                ' If the current cell is already that target, the Else moves to (0,0), so the
                ' current cell changes in both cases.
                _DGV_Item.CurrentCell = _DGV_Item.Item(If(_DBVer < 7, 5, 7), 19)
            Else
                _DGV_Item.CurrentCell = _DGV_Item.Item(0, 0)
            End If

            Call _UpdItem()

            Call _InzItem()

            Call _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "HOLIDS表示エリア処理"

    ''' <summary>
    ''' サインツール用に翌年の予定日を作成
    ''' </summary>
    Private Sub _B_Mak_NextY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Mak_NextY.Click
        ' Builds next year's entries for lines starting with this year and appends them after all
        ' existing lines.
        Dim _HoliD As New List(Of String) '全てのデータ
        Dim _NextY As New List(Of String) '翌年予定データ
        Dim _Holi_Edit As String = "" '編集文字列
        Try

            ' Blank lines are dropped; a line shorter than four characters makes Substring throw,
            ' the catch logs it and the text box is left as it was.
            For Each _Dat As String In _TB_HoliD.Lines
                If _Dat = "" Then
                Else
                    _HoliD.Add(_Dat)
                    ' The first four characters must equal the current year; if the year is Y, a
                    ' line "Y/01/01,..." gains a copy "Y+1/01/01,..." that keeps everything after
                    ' the year.
                    If _Dat.Substring(0, 4) = Today.Year.ToString Then
                        _NextY.Add(Today.Year + 1 & _Dat.Substring(4))
                    End If
                End If
            Next

            '編集データを作成
            For i As Integer = 0 To _HoliD.Count - 1
                ' All original lines come first and the new next-year lines after them, each
                ' ending in CR LF.
                _Holi_Edit = _Holi_Edit & _HoliD(i) & vbCrLf
            Next
            For i As Integer = 0 To _NextY.Count - 1
                ' If no line was non-empty, _Holi_Edit stays empty, the trim below throws, and the
                ' catch logs it without changing the text box.
                _Holi_Edit = _Holi_Edit & _NextY(i) & vbCrLf
            Next

            '末尾の改行を除去
            _Holi_Edit = _Holi_Edit.Substring(0, _Holi_Edit.Length - 2)

            '結合後データを登録
            _Form_Opt._TB_HoliD.Text = _Holi_Edit
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "テンプレートマスタエリア処理"

    'Tmplt Mst 追加押下時処理
    Private Sub _B_Add_TMst_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles _B_Add_TMst.Click

        ' The combo selection is saved before the add and restored after, because _ChkTmplt runs
        ' between them and the user stays on the same template.
        Try
            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            Call _AddTmplt()

            Call _ChkTmplt()

            'テンプレート名称コンボの選択位置をセット
            _CbBx_TMst.SelectedIndex = _SelIdx

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt Mst 更新押下時処理
    Private Sub _B_Upd_TMst_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles _B_Upd_TMst.Click

        ' Same save, act, check and restore order as the add button, with an update.
        Try
            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            Call _UpdTmplt()

            Call _ChkTmplt()

            'テンプレート名称コンボの選択位置をセット
            _CbBx_TMst.SelectedIndex = _SelIdx

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt Mst 削除押下時処理
    Private Sub _B_Del_TMst_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles _B_Del_TMst.Click

        ' After a delete the saved index may point past the end, so the first template is selected
        ' instead, and only when any remain.
        Try
            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            'テンプレート名称コンボの削除実行
            Call _DelTmplt()

            Call _ChkTmplt()

            If 0 < _CbBx_TMst.Items.Count Then
                'テンプレート名称コンボの選択位置をセット
                _CbBx_TMst.SelectedIndex = 0
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''20120515
    'Tmplt Mst クリア押下時処理
    Private Sub _B_Clr_TMst_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles _B_Clr_TMst.Click

        ' Clears the template master input area.
        Try
            Call _ClrTmpltMst()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "テンプレートスケジュールエリア処理"
    'Tmplt 1件入力_Tmplt追加押下時処理
    Private Sub _B_Add_STmp_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) Handles _B_Add_STmp.Click


        ' Add, update and delete of detail rows all return the buttons to add-only mode first, so
        ' update and delete stay off until another row is chosen.
        Try

            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            'テンプレート明細ボタン切替
            _B_Add_STmp.Enabled = True
            _B_Upd_STmp.Enabled = False
            _B_Del_STmp.Enabled = False

            'テンプレート明細追加
            Call _AddScdTmp()

            '画面再表示
            Call _Make_TempltSub()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt 1件入力_Tmplt更新押下時処理
    Private Sub _B_Upd_STmp_Click(ByVal sender As System.Object, _
                       ByVal e As System.EventArgs) Handles _B_Upd_STmp.Click
        ' Same button reset and redisplay as the add handler, with an update of the chosen row.
        Try
            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            'テンプレート明細ボタン切替
            _B_Add_STmp.Enabled = True
            _B_Upd_STmp.Enabled = False
            _B_Del_STmp.Enabled = False

            'テンプレート明細更新
            Call _UpdScdTmp()

            '画面再表示
            Call _Make_TempltSub()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt 1件入力_Tmplt削除押下時処理
    Private Sub _B_Del_STmp_Click(ByVal sender As System.Object, _
                     ByVal e As System.EventArgs) Handles _B_Del_STmp.Click

        ' Same button reset and redisplay as the add handler, with a delete of the chosen row.
        Try
            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            'テンプレート明細ボタン切替
            _B_Add_STmp.Enabled = True
            _B_Upd_STmp.Enabled = False
            _B_Del_STmp.Enabled = False

            'テンプレート明細削除
            Call _DelScdTmp()

            '画面再表示
            Call _Make_TempltSub()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt 1件入力_Tmpltクリア押下時処理
    Private Sub _B_Clr_STmp_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) Handles _B_Clr_STmp.Click


        Try

            ' Clears the schedule detail input area.
            Call _ClrTmpltDtlScd()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "テンプレートメモエリア処理"
    'Tmplt 1件入力_Tmplt追加押下時処理
    Private Sub _B_Add_MTmp_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) Handles _B_Add_MTmp.Click


        ' The memo detail buttons follow the same add-only reset and redisplay pattern as the
        ' schedule detail buttons.
        Try

            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            'テンプレート明細ボタン切替
            _B_Add_MTmp.Enabled = True
            _B_Upd_MTmp.Enabled = False
            _B_Del_MTmp.Enabled = False

            'テンプレート明細追加
            Call _AddMemTmp()

            '画面再表示
            Call _Make_TempltSub()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt 1件入力_Tmplt更新押下時処理
    Private Sub _B_Upd_MTmp_Click(ByVal sender As System.Object, _
                       ByVal e As System.EventArgs) Handles _B_Upd_MTmp.Click
        ' Update of the chosen memo row, with the same button reset and redisplay.
        Try
            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            'テンプレート明細ボタン切替
            _B_Add_MTmp.Enabled = True
            _B_Upd_MTmp.Enabled = False
            _B_Del_MTmp.Enabled = False

            'テンプレート明細更新
            Call _UpdMemTmp()

            '画面再表示
            Call _Make_TempltSub()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt 1件入力_Tmplt削除押下時処理
    Private Sub _B_Del_MTmp_Click(ByVal sender As System.Object, _
                     ByVal e As System.EventArgs) Handles _B_Del_MTmp.Click

        ' Delete of the chosen memo row, with the same button reset and redisplay.
        Try
            Dim _SelIdx As Integer

            'テンプレート名称コンボの選択位置を保存
            _SelIdx = _CbBx_TMst.SelectedIndex

            'テンプレート明細ボタン切替
            _B_Add_MTmp.Enabled = True
            _B_Upd_MTmp.Enabled = False
            _B_Del_MTmp.Enabled = False

            'テンプレート明細削除
            Call _DelMemTmp()

            '画面再表示
            Call _Make_TempltSub()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Tmplt 1件入力_Tmpltクリア押下時処理
    Private Sub _B_Clr_MTmp_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) Handles _B_Clr_MTmp.Click


        Try
            ' Clears the memo detail input area.
            Call _ClrTmpltDtlMemo()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both calendar header color buttons; sender tells which one was pressed.
    ''' </summary>
    Private Sub _B_Col_Cal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_BCol_Cal.Click, _B_FCol_Cal.Click
        Dim _WkBtn As Button
        Try

            _WkBtn = CType(sender, Button)
            ' The dialog opens on the button's current color, so the user edits the present
            ' choice.
            _ColDlg.Color = _WkBtn.BackColor

            If _ColDlg.ShowDialog() = DialogResult.OK Then

                _WkBtn.BackColor = _ColDlg.Color
                ' Back color goes to TitleBackColor and also becomes the fore color of the other
                ' button, so the two buttons together preview header text on header background.
                If _WkBtn Is _B_BCol_Cal Then
                    _CalHdrBCol = _ColDlg.Color
                    _Form_Cal._Cal.TitleBackColor = _CalHdrBCol
                    _B_FCol_Cal.ForeColor = _CalHdrBCol
                Else
                    ' Fore color goes to TitleForeColor and also becomes the back button's fore
                    ' color, giving the same preview from the other side.
                    _CalHdrFCol = _ColDlg.Color
                    _Form_Cal._Cal.TitleForeColor = _CalHdrFCol
                    _B_BCol_Cal.ForeColor = _CalHdrFCol
                End If
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try


    End Sub


#End Region

#Region "タスク設定エリア処理"

    'Taskファイル選択処理
    Private Sub _B_Folder_Act_Task_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Folder_Act_Task.Click

        ' Puts the chosen file's full path into the task data box; a cancelled dialog leaves it
        ' unchanged.
        Try

            '［開く］ボタンをクリックしたとき
            If _OF_Dlg.ShowDialog() = DialogResult.OK Then
                _TB_Data_Task.Text = _OF_Dlg.FileName
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts either a URL or dropped files and records which in _DropURL, which the DragDrop
    ''' handler reads.
    ''' </summary>
    Private Sub _B_Folder_Act_Task_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _B_Folder_Act_Task.DragEnter

        Try
            'ドラッグされているデータがURLかArrayならば
            If e.Data.GetDataPresent("UniformResourceLocator") OrElse
               e.Data.GetDataPresent("UniformResourceLocatorW") Then
                'コピーを許可する
                e.Effect = DragDropEffects.Copy
                _DropURL = True
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
                _DropURL = False
            Else
                ' Any other data is refused, so DragDrop does not run for it.
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the dropped URL text or the first dropped file path into the task data box, then stores
    ''' the button's Tag in the schedule entry at _SelIdx.
    ''' </summary>
    Private Sub _B_Folder_Act_Task_DragDrop(ByVal sender As System.Object,
                                            ByVal e As System.Windows.Forms.DragEventArgs) Handles _B_Folder_Act_Task.DragDrop

        Try
            Dim _URL() As String = New String(0) {}
            Dim _tmpURL As String 'ドラッグされたURL
            If _DropURL Then
                _tmpURL = e.Data.GetData(DataFormats.Text).ToString
                _URL(0) = ""
            Else
                ' Only the first path of a multi-file drop is used.
                _URL = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
                _tmpURL = ""
            End If
            If _DropURL Then
                _TB_Data_Task.Text = _tmpURL
            Else
                _TB_Data_Task.Text = _URL(0)
            End If

            ' The element is read out, its _ActData1 set, then stored back at the same index so
            ' _Scd holds the change.
            _WkStrct_Scd = _Scd(_SelIdx)

            _WkStrct_Scd._ActData1 = _B_Folder_Act_Task.Tag

            _Scd(_SelIdx) = _WkStrct_Scd

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Task_Set クリック
    Private Sub _B_Upd_Task_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles _B_Upd_Task.Click
        ' Checks the chosen action before saving: MP3 (1) needs a playlist, and file run (2) and
        ' message (3) need text in the data box; other codes pass unchecked.
        Try

            Select Case CType(_CbBx_Act_Task.SelectedValue, Integer)

                Case 1 'MP3再生
                    If _MP3List.Count = 0 Then
                        MsgBox("プレイリストがありません")
                        ' Exit Sub skips the update, write and reset, so nothing is saved when the
                        ' check fails.
                        Exit Sub
                    End If

                Case 2
                    If _TB_Data_Task.Text = "" Then
                        MsgBox("実行するファイルが未指定です")
                        Exit Sub
                    End If
                Case 3
                    If _TB_Data_Task.Text = "" Then
                        MsgBox("メッセージが空です")
                        Exit Sub
                    End If
            End Select


            ' Update in memory, write to file and read back, in that order, so the list shown
            ' comes from the saved file.
            Call _Upd_Task()

            Call _Write_Task()

            Call _Read_Task()

            ' Reselects _SelTask only when the reloaded list has rows.
            If 0 < _LB_Task_Set.Items.Count Then
                _LB_Task_Set.SelectedIndex = _SelTask
            End If

            Call _ModeReset()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    'Task_Set Del
    Private Sub _B_Del_Task_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles _B_Del_Task.Click

        Try

            ' Removes the selected task; if _SelTask is out of range RemoveAt throws, the catch
            ' logs it, and nothing is written.
            _TaskList.RemoveAt(_SelTask)

            ' Written then read back so the list matches the saved file.
            Call _Write_Task()

            Call _Read_Task()

            Call _ModeReset()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region "ReadMeエリア処理"

    'ReadMe キーワード検索
    Private Sub _B_Serch_Nxt_Click(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles _B_Serch_Nxt.Click

        ' Finds the next match of the trimmed keyword from _Str, paints it red and repaints the
        ' previous match pink.
        Dim _PosPrevFind As Integer '前回の検索位置
        Dim _SerchKeyWd As String '検索文字列

        Try
            If Trim(_TB_Serch.Text) = "" Then Return
            _SerchKeyWd = Trim(_TB_Serch.Text)
            _PosPrevFind = _Fnd
            ' _Str is where the next forward search starts; once it reaches the end of the text
            ' there is nothing left to search.
            If _Str >= _RTB_ReadMe.Text.Length Then Exit Sub

            ' Example: text "abcabc", key "bc", _Str 0 gives _Fnd 1 and _Str 3; the next click
            ' gives _Fnd 4 and _Str 6, and the one after stops at the length check.
            _Fnd = _RTB_ReadMe.Text.IndexOf(_SerchKeyWd, _Str)

            If _Fnd = -1 Then
                ' On no match _Fnd stays -1, so the next successful search skips the pink repaint.
                Exit Sub
            Else
                _Str = _Fnd + _SerchKeyWd.Length

                If _PosPrevFind > -1 Then
                    _RTB_ReadMe.SelectionStart = _PosPrevFind
                    _RTB_ReadMe.SelectionLength = _SerchKeyWd.Length
                    _RTB_ReadMe.SelectionBackColor = Color.DeepPink
                End If
                _RTB_ReadMe.SelectionStart = _Fnd
                _RTB_ReadMe.SelectionLength = _SerchKeyWd.Length
                _RTB_ReadMe.SelectionBackColor = Color.Red
                ' Zero length leaves the caret at the match start without a selection covering the
                ' red color; ScrollToCaret then brings it into view.
                _RTB_ReadMe.SelectionLength = 0
                _RTB_ReadMe.Focus()
                _RTB_ReadMe.ScrollToCaret()

            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Serch_Prev_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles _B_Serch_Prev.Click

        ' Searches backward for the keyword ending before the current match and uses the same red
        ' and pink painting as the forward search.
        Dim _PosPrevFind As Integer '前回の検索位置
        Dim _SerchKeyWd As String

        Try
            If Trim(_TB_Serch.Text) = "" Then Return
            _SerchKeyWd = Trim(_TB_Serch.Text)
            _PosPrevFind = _Fnd
            If _Str - _SerchKeyWd.Length < 0 Then Exit Sub
            ' LastIndexOf searches back from _Str minus the key length minus one, so the match
            ' just found is skipped; in "abcabc" with key "bc", _Str 6 gives start index 3 and
            ' finds the match at 1.
            _Fnd = _RTB_ReadMe.Text.LastIndexOf(_SerchKeyWd, _Str - _SerchKeyWd.Length - 1)

            If _Fnd = -1 Then
                Exit Sub
            Else
                ' _Str is set to the end of this match, so a following next or previous click
                ' continues from here.
                _Str = _Fnd + _SerchKeyWd.Length

                If _PosPrevFind > -1 Then
                    _RTB_ReadMe.SelectionStart = _PosPrevFind
                    _RTB_ReadMe.SelectionLength = _SerchKeyWd.Length
                    _RTB_ReadMe.SelectionBackColor = Color.DeepPink
                End If
                _RTB_ReadMe.SelectionStart = _Fnd
                _RTB_ReadMe.SelectionLength = _SerchKeyWd.Length
                _RTB_ReadMe.SelectionBackColor = Color.Red
                _RTB_ReadMe.SelectionLength = 0
                _RTB_ReadMe.Focus()
                _RTB_ReadMe.ScrollToCaret()

            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
#End Region

#Region "チェックボックスエリア処理"
    ''' <summary>
    ''' Turning auto shift off also clears both shifted flags and disables the mix time box;
    ''' _ShiftChk and _ModeReset run in both cases.
    ''' </summary>
    Private Sub _ChkB_AutoShift_Changed(ByVal sender As System.Object,
                                        ByVal e As System.EventArgs) _
                                        Handles _ChkB_AutoShift.CheckedChanged

        Try
            _AutoShift = _ChkB_AutoShift.Checked

            'チェックOFFならば
            If _AutoShift = False Then
                _ShiftedPrv = False
                _ShiftedNxt = False
                _UD_MixTime.Enabled = False
            Else
                _UD_MixTime.Enabled = True
            End If
            Call _ShiftChk()
            Call _ModeReset()


        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the check box state into the shared field that other code reads.
    ''' </summary>
    Private Sub _ChkB_BackFromTray_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkB_BackFromTray.CheckedChanged

        Try
            _BackFromTray = _ChkB_BackFromTray.Checked
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the check box state into _RqTray.
    ''' </summary>
    Private Sub _ChkB_TrayStart_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkB_TrayStart.CheckedChanged

        Try
            _RqTray = _ChkB_TrayStart.Checked
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Volume stays on while either the comment or the item speech option is on; the item handler
    ''' uses the same rule, so the result does not depend on which box changed last.
    ''' </summary>
    Private Sub _ChkB_CommentRead_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkB_CommentRead.CheckedChanged

        Try
            _RqSpeech = _ChkB_CommentRead.Checked
            If _RqSpeech = True OrElse _RqSpeechItem = True Then
                _UD_VoiceVol.Enabled = True
            Else
                _UD_VoiceVol.Enabled = False
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the comment speech handler, for the item speech flag.
    ''' </summary>
    Private Sub _ChkB_ItemRead_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkB_ItemRead.CheckedChanged

        Try
            _RqSpeechItem = _ChkB_ItemRead.Checked
            If _RqSpeech = True OrElse _RqSpeechItem = True Then
                _UD_VoiceVol.Enabled = True
            Else
                _UD_VoiceVol.Enabled = False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the check box state into _RqFrcWrt.
    ''' </summary>
    Private Sub _ChkB_FrcDft_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkB_FrcDft.CheckedChanged

        Try
            _RqFrcWrt = _ChkB_FrcDft.Checked
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the check box state into _RqNoAskTmplt.
    ''' </summary>
    Private Sub _ChkB_NoAsk_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkB_NoAsk.CheckedChanged

        Try
            _RqNoAskTmplt = _ChkB_NoAsk.Checked
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

End Class
