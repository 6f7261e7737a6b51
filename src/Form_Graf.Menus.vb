' Handles the schedule graph's menu and context-menu items by reading the shared selection state
' and passing it to form-wide routines. That state is the selected date _SelDt, the block index
' _SelIdx into _Scd, the memo index _SelMemoIdx and the fill point _FillPnt. Handlers that change
' stored data usually refresh afterwards through _ReadScd, _Graf and _ReadMonth. Copy and paste
' happen in two steps: the copy items only record a request in _CpyRq, _CpyRqDt and _CpyRqTime,
' and the paste item hands that request to _PasteScd. Every handler wraps its body in Try and
' passes any exception to _LogOut, so errors are logged rather than raised to the UI.
Imports System.IO

Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before the memo context menu appears. The source control's Tag minus 90 gives the memo
    ''' index, so a RadioButton tagged "93" selects memo 3. A missing or non-numeric Tag gives -1.
    ''' </summary>
    Private Sub _CMS_TgB_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles _CMS_TgB.Opening
        Try
            Dim L_RB As RadioButton = _CMS_TgB.SourceControl

            ' The label is reset to a count of zero first, so it still reads correctly when no
            ' used memos are found below.
            _MI_Base_SelMemo2.Text = "メモ選択 (0)"
            If L_RB IsNot Nothing AndAlso L_RB.Tag IsNot Nothing AndAlso IsNumeric(L_RB.Tag.ToString) Then
                _SelMemoIdx = CInt(L_RB.Tag) - 90
            Else
                _SelMemoIdx = -1
            End If

            ' The run item is enabled only for database version above 6, an index from 0 to
            ' _MemoCnt - 1, and a memo with data. AndAlso stops _Memo from being indexed with -1
            ' or past its end.
            If _DBVer > 6 AndAlso _SelMemoIdx > -1 AndAlso _SelMemoIdx < _MemoCnt AndAlso _Memo(_SelMemoIdx)._MemoData <> "" Then
                _MI_MemoExec.Enabled = True
            Else
                _MI_MemoExec.Enabled = False
            End If

            Dim L_ItemCntX As Integer
            ' Clearing first makes each opening rebuild the list instead of appending to the list
            ' from the previous opening.
            _MI_Base_SelMemo2.DropDownItems.Clear()
            ' Called before _UseMemo is read below.
            _UsedMemoList()

            If _UseMemo.Count > 0 Then
                ' L_ItemCntX is the last index shown, capped so at most 20 items appear. With 35
                ' entries it is 19, giving 20 items; with 5 entries it is 4, giving 5 items.
                If _UseMemo.Count > 20 Then L_ItemCntX = 19 Else L_ItemCntX = _UseMemo.Count - 1
                _MI_Base_SelMemo2.Text = "メモ選択 (" & (L_ItemCntX + 1).ToString & ")"
                For L_Cnt = 0 To L_ItemCntX
                    _MI_Base_SelMemo2.DropDownItems.Add(_UseMemo(L_Cnt))
                    ' The two-digit suffix names the items _MI_SelMemo2_00 through
                    ' _MI_SelMemo2_19.
                    _MI_Base_SelMemo2.DropDownItems(L_Cnt).Name = "_MI_SelMemo2_" & L_Cnt.ToString("00")
                    Dim L_EvHandler As EventHandler = AddressOf _WordClick2
                    ' Each item's click goes to _WordClick2, which adds the item's text as a memo
                    ' on the selected date.
                    AddHandler _MI_Base_SelMemo2.DropDownItems(L_Cnt).Click, L_EvHandler
                Next
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records a copy request for one block as type 1, with the selected date and the block's
    ''' _TimeS1. Nothing is copied until paste.
    ''' </summary>
    Private Sub _MI_BlkCopyTo_Click(sender As Object, e As System.EventArgs) Handles _MI_BlkCopy.Click
        Try
            _CpyRqDt = _SelDt
            _CpyRqTime = _Scd(_SelIdx)._TimeS1
            _CpyRq = 1
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A whole-day request is type 2. Its time is -1 because no single block is involved.
    ''' </summary>
    Private Sub _MI_DayCopy_Click(sender As Object, e As System.EventArgs) Handles _MI_DayCopy.Click
        Try
            _CpyRqDt = _SelDt
            _CpyRq = 2
            _CpyRqTime = -1
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the last recorded request and the currently selected date to _PasteScd.
    ''' </summary>
    Private Sub _MI_Paste_Click(sender As Object, e As System.EventArgs) Handles _MI_Paste.Click
        Try
            _PasteScd(_CpyRq, _CpyRqDt, _CpyRqTime, _SelDt)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Merges the selected block into the previous block (_SelIdx - 1), moving photos before the
    ''' schedule entries change. Photos live in Photos\yyMMdd and are named HHmm_NNN with any
    ''' extension.
    ''' </summary>
    Private Sub _MI_MrgPrv_Click(sender As Object, e As System.EventArgs) Handles _MI_MrgPrv.Click
        Try
            Dim L_NewDir, L_NewIDH As String
            Dim L_Img() As String
            L_NewDir = _MyPath & "\Photos\" & _Scd(_SelIdx)._DtTm1.ToString("yyMMdd")
            L_NewIDH = _MyPath & "\Photos\" & _Scd(_SelIdx - 1)._DtTm1.ToString("yyMMdd")
            If Directory.Exists(L_NewDir) Then
                ' The search pattern comes from the block's start time, so a block starting at
                ' 10:30 matches "1030_*.*".
                For Each L_File As String In Directory.GetFiles(L_NewDir, _Scd(_SelIdx)._DtTm1.ToString("HHmm_*.*"))
                    If Directory.Exists(L_NewIDH) = False Then
                        Directory.CreateDirectory(L_NewIDH)
                    End If
                    Dim L_Ext As String
                    L_Ext = Path.GetExtension(L_File)
                    Dim L_Cnt As Integer
                    ' Each file takes the first free number from 001 to 100 under the target
                    ' block's start time. If 0900_001 exists, 1030_001.jpg becomes 0900_002.jpg.
                    ' When all 100 numbers are taken, the file stays where it is.
                    For L_Cnt = 1 To 100
                        Dim L_FName As String
                        L_FName = _Scd(_SelIdx - 1)._DtTm1.ToString("HHmm") & "_" & L_Cnt.ToString("000")
                        ' Any extension counts as taken, so an existing 0900_001.png also rules
                        ' out 0900_001.jpg.
                        L_Img = Directory.GetFiles(L_NewIDH, L_FName & ".*")
                        If L_Img.Length = 0 Then
                            File.Move(L_File, L_NewIDH & "\" & L_FName & L_Ext)
                            Exit For
                        End If
                    Next
                Next
            End If
            ' The previous block's times are passed as the key of the entry to update. The new
            ' span runs from the previous start to the selected end, so 09:00-10:00 plus
            ' 10:00-11:30 gives 09:00-11:30, and the selected block's item, schedule, action,
            ' comment and notice values are passed along.
            _UpdScd(True, _Scd(_SelIdx - 1)._DtTm1, _Scd(_SelIdx)._DtTm2, _Scd(_SelIdx)._Item,
                    _Scd(_SelIdx)._BgnScd, _Scd(_SelIdx)._EndScd, _Scd(_SelIdx)._ActData1,
                    _Scd(_SelIdx)._ActData2, _Scd(_SelIdx)._Comment, _Scd(_SelIdx)._NoticeTime,
                    _Scd(_SelIdx - 1)._DtTm1, _Scd(_SelIdx - 1)._DtTm2, "", False, False, False, False)
            ' The selected block is removed last, after its photos and values have been carried
            ' over.
            _DelScd(_Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2)

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the merge into the previous block, but pulls the next block (_SelIdx + 1) into the
    ''' selected one. Its photos are renamed under the selected block's start time.
    ''' </summary>
    Private Sub _MI_MrgNxt_Click(sender As Object, e As System.EventArgs) Handles _MI_MrgNxt.Click
        Try
            Dim L_NewDir, L_NewIDH As String
            Dim L_Img() As String
            L_NewDir = _MyPath & "\Photos\" & _Scd(_SelIdx + 1)._DtTm1.ToString("yyMMdd")
            L_NewIDH = _MyPath & "\Photos\" & _Scd(_SelIdx)._DtTm1.ToString("yyMMdd")
            If Directory.Exists(L_NewDir) Then
                For Each L_File As String In Directory.GetFiles(L_NewDir, _Scd(_SelIdx + 1)._DtTm1.ToString("HHmm_*.*"))
                    If Directory.Exists(L_NewIDH) = False Then
                        Directory.CreateDirectory(L_NewIDH)
                    End If
                    Dim L_Ext As String
                    L_Ext = Path.GetExtension(L_File)
                    Dim L_Cnt As Integer
                    For L_Cnt = 1 To 100
                        Dim L_FName As String
                        L_FName = _Scd(_SelIdx)._DtTm1.ToString("HHmm") & "_" & L_Cnt.ToString("000")
                        L_Img = Directory.GetFiles(L_NewIDH, L_FName & ".*")
                        If L_Img.Length = 0 Then
                            File.Move(L_File, L_NewIDH & "\" & L_FName & L_Ext)
                            Exit For
                        End If
                    Next
                Next
            End If
            ' Unlike the merge into the previous block, only the span changes, stretched to the
            ' next block's end. Zeros and empty strings stand in for the data fields, and a
            ' different flag set is passed.
            _UpdScd(False, _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx + 1)._DtTm2, 0, 0, 0, "", "", "", 0,
                    _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", True, False, False, False)
            _DelScd(_Scd(_SelIdx + 1)._DtTm1, _Scd(_SelIdx + 1)._DtTm2)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selection is cleared with -1 once the block is gone.
    ''' </summary>
    Private Sub _MI_BlkDel_Click(sender As System.Object, e As System.EventArgs) Handles _MI_BlkDel.Click
        Try
            _DelScd(_Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2)
            _ItemSel(-1)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every block on the selected date, clears the selection, then re-reads, redraws and
    ''' refreshes the month view.
    ''' </summary>
    Private Sub _MI_DelAll_Click(sender As Object, e As System.EventArgs) Handles _MI_DelAll.Click
        Try
            _DelAllScd(_SelDt)
            _ItemSel(-1)
            _ReadScd()
            _Graf()
            _ReadMonth(False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_FillGap_Click(sender As Object, e As System.EventArgs) Handles _MI_FillGap.Click
        Try
            ' Fills at the point held in _FillPnt, then selects the block at that same point.
            _FillScd(_FillPnt.X, _FillPnt.Y)
            _ItemSel(_FillPnt.X, _FillPnt.Y)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps a block's start and end times of day. The new start is the old end time on the
    ''' selected date. The new end is the old start time on the next day when the block stayed
    ''' within one date, otherwise on the selected date. So 09:00-17:00 becomes 17:00 to 09:00 the
    ''' next day, and 22:00-06:00 across midnight becomes 06:00-22:00.
    ''' </summary>
    Private Sub _MI_Reverse_Click(sender As Object, e As System.EventArgs) Handles _MI_Reverse.Click
        Try
            Dim L_DtTm1, L_DtTm2 As DateTime

            L_DtTm1 = _IntTimeL2Dt(_SelDt, _Dt2IntTimeL(_Scd(_SelIdx)._DtTm2))
            If _Scd(_SelIdx)._DtTm1.Date = _Scd(_SelIdx)._DtTm2.Date Then
                L_DtTm2 = _IntTimeL2Dt(_SelDt.AddDays(1), _Dt2IntTimeL(_Scd(_SelIdx)._DtTm1))
            Else
                L_DtTm2 = _IntTimeL2Dt(_SelDt, _Dt2IntTimeL(_Scd(_SelIdx)._DtTm1))
            End If

            _UpdScd(False, L_DtTm1, L_DtTm2, 0, 0, 0, "", "", "", 0,
                    _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", True, False, False, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_CopyFrmPrvD_Click(sender As System.Object, e As System.EventArgs) Handles _MI_CopyPrvD.Click
        Try
            ' The selected day is emptied first, so the previous day's blocks replace its contents
            ' rather than mixing with them.
            _DelAllScd(_SelDt)
            _CopyPrv()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_CopyTmplt_Click(sender As System.Object, e As System.EventArgs) Handles _MI_CopyTmplt.Click
        Try
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Private Sub _MI_RegTmplt_Click(sender As Object, e As System.EventArgs) Handles _MI_RegTmplt.Click
        Try
            ' The new template is registered before _ChkTmplt runs.
            _AddTmplt()
            _ChkTmplt()
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Shared by two menu items. Opens the memo dialog blank with Update and Delete disabled and
    ''' both range ends set to the selected date as a yyyyMMdd integer. The data box shows only for
    ''' database version above 6, the same test that enables running a memo.
    ''' </summary>
    Private Sub _MI_MemoEdit_Click(sender As System.Object, e As System.EventArgs) Handles _MI_MemoEdit.Click, _MI_MemoEdit2.Click
        Try
            _ReadMemo()
            _Form_Memo._B_Upd.Enabled = False
            _Form_Memo._B_Del.Enabled = False
            _Form_Memo._TB_Memo.Text = ""
            _Form_Memo._TB_Data.Text = ""
            If _DBVer > 6 Then
                _Form_Memo._TB_Data.Visible = True
            Else
                _Form_Memo._TB_Data.Visible = False
            End If
            _Form_Memo._UD_Start.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
            _Form_Memo._UD_End.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
            _Form_Memo.ShowDialog()

            ' After the modal dialog closes, the date and month views are refreshed so the edits
            ' appear.
            _DtChg()
            _ReadMonth(True)

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_SchComment_Click(sender As System.Object, e As System.EventArgs) Handles _MI_SchComment.Click
        Try
            ' Shown modelessly, so the search window can stay open beside the graph.
            _Form_Srch.Show()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_MemoExec_Click(sender As System.Object, e As System.EventArgs) Handles _MI_MemoExec.Click
        Try
            ' Uses _SelMemoIdx from the Opening handler and checks the version and data again
            ' before running _ExcPgm on the memo data.
            If _DBVer > 6 AndAlso _Memo(_SelMemoIdx)._MemoData <> "" Then
                _ExcPgm(_Memo(_SelMemoIdx)._MemoData)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_SelPic_Click(sender As System.Object, e As System.EventArgs) Handles _MI_SelPic.Click
        Try
            _DayPreview = False     ' the block's pictures, even after a day's pictures were shown
            _Form_Base._P_PicSel.Visible = True
            _Form_Base._P_PicSel.BringToFront()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same picture selection panel as the block item, but in day mode.
    ''' </summary>
    Private Sub _MI_SelPicDay_Click(sender As System.Object, e As System.EventArgs) Handles _MI_SelPicDay.Click
        Try

            _DayPreview = True
            _Form_Base._P_PicSel.Visible = True
            _Form_Base._P_PicSel.BringToFront()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_BlkPreview_Click(sender As Object, e As System.EventArgs) Handles _MI_BlkPreview.Click
        Try
            ' The three preview items set both flags each time, so an earlier choice never carries
            ' over: block is (False, False), day is (False, True), all is (True, False).
            _AllPreview = False
            _DayPreview = False
            _PreView(True, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_DayPreview_Click(sender As Object, e As System.EventArgs) Handles _MI_DayPreview.Click
        Try
            _AllPreview = False
            _DayPreview = True
            _PreView(True, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_AllPreview_Click(sender As Object, e As System.EventArgs) Handles _MI_AllPreview.Click
        Try
            _AllPreview = True
            _DayPreview = False
            _PreView(True, False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_OutFile_Click(sender As System.Object, e As System.EventArgs) Handles _MI_OutFile.Click
        Try
            ' Fills the dialog with the last exported name.
            _Form_Base._SFD.FileName = _SavFile
            ' Cancel writes nothing. The chosen name becomes the default for the next export. An
            ' empty name writes nothing.
            If _Form_Base._SFD.ShowDialog() <> DialogResult.Cancel Then
                _SavFile = _Form_Base._SFD.FileName
                If _SavFile <> "" Then
                    _PrtFile(_SavFile)
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_PrtWk_Click(sender As System.Object, e As System.EventArgs) Handles _MI_PrtWk.Click
        Try
            _Form_Prt.ShowDialog()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_StopMP3_Click(sender As System.Object, e As System.EventArgs) Handles _MI_StopMP3.Click
        Try
            ' Each flag is cleared before its stop call, and only a sound that is actually playing
            ' is stopped.
            If _InMP3 Then
                _InMP3 = False
                _Stop_MP3()
            End If

            If _InAlarm Then
                _InAlarm = False
                _Stop_Alarm()
            End If


        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_Today_Click(sender As Object, e As System.EventArgs) Handles _MI_Today.Click
        Try
            _SelDt = Today
            ' The calendar month is encoded as year*100 + month, so month 3 of year Y becomes
            ' Y*100 + 3. Today is set as the active date only after the views are refreshed.
            _Form_Cal._Cal.StartYM = Today.Year * 100 + Today.Month
            _DtChg()
            _ReadMonth(True)
            _Form_Cal._Cal.ActiveDate = Today
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_CSV_Click(sender As Object, e As System.EventArgs) Handles _MI_CSV.Click
        Try
            ' Each import item calls its own routine with no arguments.
            _CSVImp()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_CSV2_Click(sender As Object, e As System.EventArgs) Handles _MI_CSV2.Click
        Try
            _CSVImp2()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_SQL_Click(sender As Object, e As System.EventArgs) Handles _MI_SQL.Click
        Try
            _SQLImp()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_End_Click(sender As Object, e As System.EventArgs) Handles _MI_End2.Click
        Try
            ' Closes _Form_Base rather than this form.
            _Form_Base.Close()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _TmpltClick(ByVal _Obj As Object, ByVal _EA As System.EventArgs)
        Try
            ' The menu item's name from its 14th character onward is the template index, so a
            ' suffix "05" selects 5. A non-numeric suffix makes CInt throw, and this happens
            ' before anything is deleted.
            _SelTmpltIdx = CInt(CType(_Obj, ToolStripMenuItem).Name.Substring(13))
            _DelAllScd(_SelDt)
            _CopyTmplt(_SelTmpltIdx)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _WordClick1(ByVal _Obj As Object, ByVal _EA As System.EventArgs)
        Try
            ' Puts the item text into the comment box and saves it as the selected block's
            ' comment. _NullDate and zero placeholders go in the other fields, then the views are
            ' refreshed.
            _TB_Comment.Text = CType(_Obj, ToolStripMenuItem).Text
            _UpdScd(False, _NullDate, _NullDate, 0, 0, 0, "", "", _TB_Comment.Text, 0,
                    _Scd(_SelIdx)._DtTm1, _Scd(_SelIdx)._DtTm2, "", False, False, True, False)

            _ReadScd()
            _Graf()
            _ReadMonth(False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _WordClick2(ByVal _Obj As Object, ByVal _EA As System.EventArgs)
        Try
            ' Adds the item text as a memo with empty data, covering only the selected date.
            _AdMemo(CType(_Obj, ToolStripMenuItem).Text, "", _SelDt, _SelDt)

            _ReadScd()
            _Graf()
            _ReadMonth(False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    Public Sub _WordClick3(ByVal _Obj As Object, ByVal _EA As System.EventArgs)
        Try
            ' Does the same as _WordClick2 for a different menu's items.
            _AdMemo(CType(_Obj, ToolStripMenuItem).Text, "", _SelDt, _SelDt)

            _ReadScd()
            _Graf()
            _ReadMonth(False)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _SelBlock(ByVal _Obj As Object, ByVal _EA As System.EventArgs)
        Try
            ' The two characters at positions 12 and 13 of the item's name give the block index,
            ' which is then selected and redrawn.
            _SelIdx = CInt(CType(_Obj, ToolStripMenuItem).Name.Substring(11, 2))
            _ItemSel(_SelIdx)
            _Graf()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Class
