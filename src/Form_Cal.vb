''' <summary>
''' Runs the calendar pane. On Load it sets the fonts and display options of _Cal. On Shown it moves
''' to the current month, reads that month's data and marks the month's first and last days with "始"
''' and "終" as the range for list printing. Cell clicks, right clicks, month changes and file drops
''' all set the shared _SelDt and then call _DtChg, and most of them call _ReadMonth when the month
''' changes. The right-click menu works on _Requester, the day last right-clicked, and uses it to
''' toggle per-day print marks, counted in _PrtCnt, and the range marks, held in _PrtTtlDt1 and
''' _PrtTtlDt2.
''' </summary>
Public Class Form_Cal
    ''' <summary>
    ''' Set True when a right click copies the day into _SelDtBack, and set False when a month
    ''' change restores ActiveDate from it.
    ''' </summary>
    Private _RqSelDtBak As Boolean

#Region " * Event "

#Region " * Load "
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        Try
            ' Bold fonts are used for dates, cell text and the title, and a regular font for
            ' marks; all are set before the first month is drawn.
            _Cal.DateFont = New Font("MS UI Gothic", 10, FontStyle.Bold)
            _Cal.TextFont = New Font("MS UI Gothic", 8, FontStyle.Bold)
            _Cal.TitleFont = New Font("MS UI Gothic", 10, FontStyle.Bold)
            _Cal.MarkFont = New Font("MS UI Gothic", 8, FontStyle.Regular)

            _Cal.DateShadowEnabled = True
            _Cal.DoubleClickEnabled = False
            _Cal.ShowToolTip = True
            _Cal.AllowImageDrop = True
            _Cal.CellImageOuterFit = False
            _Cal.CellImageOverColor = False
            _Cal.TextAlign = ContentAlignment.TopCenter
            ' The calendar options read by _ReadIni. A False option leaves its check box as the
            ' designer made it, so no CheckedChanged has passed it on.
            _Cal.Opacity = _CalOpa
            _Cal.JapaneseCalendar = _JCal
            _Cal.JapaneseHeader = _JHdr
            _Cal.SundayStart = _SunStr

            ' Load starts with today selected and no range, so list printing stays disabled until
            ' Shown or the range menu sets both ends.
            _SelDt = Today
            _PrtTtlDt1 = _NullDate
            _PrtTtlDt2 = _NullDate
            _B_Prt_All.Enabled = False
            ' Mono raises Shown for top-level forms only, and this pane is embedded in Form_Base.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then BeginInvoke(New Action(Of EventArgs)(AddressOf OnShown), EventArgs.Empty)

        Catch ex As Exception
            Call _LogOut(ex)

        End Try

    End Sub
#End Region

#Region " * Shown "
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Shown
        Dim C2 As Date
        Try
            ' Does nothing while the pane is hidden, so StartYM, the marks and the list-print
            ' button stay as Load left them.
            If Visible = True Then
                ' StartYM holds year*100+month, so month 7 of year Y is Y*100+7; other code gets
                ' the month back with Mod 100.
                _Cal.StartYM = Today.Year * 100 + Today.Month

                Call _DtChg()
                Call _ReadMonth(True)

                _Cal.ActiveDate = Today
                ' The format "0000/00" puts a slash before the last two digits, turning yyyymm
                ' into yyyy/mm, and "/01" makes it the first day of that month.
                C2 = DateValue(_Cal.StartYM.ToString("0000/00") & "/01")
                _Cal.SetLeftMark(C2, "始")
                _PrtTtlDt1 = C2
                ' Adding one month and then subtracting one day gives the month's last day,
                ' whatever its length: for a 31-day month, day 1 becomes day 1 of the next month
                ' and then day 31.
                C2 = C2.AddMonths(1).AddDays(-1)
                _Cal.SetLeftMark(C2, "終")
                _PrtTtlDt2 = C2
                _B_Prt_All.Enabled = True
            End If

        Catch ex As Exception
            Call _LogOut(ex)
        End Try

    End Sub
#End Region

#Region " * 選択印刷 "
    Private Sub _B_Prt_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _B_Prt.Click

        Try
            Call _PrtSel()

        Catch ex As Exception
            Call _LogOut(ex)

        End Try

    End Sub
#End Region

#Region " * 一覧印刷 "
    Private Sub _B_Prt_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _B_Prt_All.Click

        Try
            ' _PrtMonth is True only while the modal print dialog is open, because ShowDialog
            ' blocks until the dialog closes.
            _PrtMonth = True
            _Form_Prt.ShowDialog()
            _PrtMonth = False

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub
#End Region

#Region " * 再読込 "
    Private Sub _B_ReLd_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _B_Reld.Click

        Try
            Call _ReadMonth(True)

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub
#End Region

#Region " * 右クリックメニュー "
    Private Sub _CMS_Cal_Opening( _
        ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles _CMS_Cal.Opening
        Dim C1 As Integer
        Try
            ' Each menu action acts on the day right-clicked in _Cal_RightClick, not on the day
            ' last left-clicked.
            _SelDt = _Requester
            Call _DtChg()

            ' Per-day print marking is offered only when the day's month number matches the
            ' displayed month, StartYM Mod 100.
            If _Requester.Month = _Cal.StartYM Mod 100 Then
                _MI_PrtRq.Enabled = True
            Else
                _MI_PrtRq.Enabled = False
            End If

            ' The check shows whether the day has any right mark.
            If _Cal.GetRightMarked(_Requester) <> "" Then
                _MI_PrtRq.Checked = True
            Else
                _MI_PrtRq.Checked = False
            End If

            _MI_Preview_Cal.Enabled = _DayImg
            _MI_AllPreview_Cal.Enabled = _AllImg

            ' The memo submenu is rebuilt on every opening; clearing it first stops items from
            ' earlier openings piling up.
            _MI_SelMemo_Cal.DropDownItems.Clear()
            _MI_SelMemo_Cal.Enabled = False
            _MI_SelMemo_Cal.Text = "メモ選択 (0)"

            ' _UsedMemoList fills _UseMemo. Only the first 20 entries are listed, named
            ' _MI_SelMemo_00 to _MI_SelMemo_19, and each is wired to _WordClick2.
            Call _UsedMemoList()

            If _UseMemo.Count > 0 Then
                _MI_SelMemo_Cal.Enabled = True

                If _UseMemo.Count > 20 Then
                    _MI_SelMemo_Cal.Text = "メモ選択 (20)"

                    For C1 = 0 To 19
                        _MI_SelMemo_Cal.DropDownItems.Add(_UseMemo.Item(C1))
                        _MI_SelMemo_Cal.DropDownItems(C1).Name = "_MI_SelMemo_" & C1.ToString("00")
                        AddHandler _MI_SelMemo_Cal.DropDownItems(C1).Click, AddressOf _WordClick2
                    Next C1
                Else
                    _MI_SelMemo_Cal.Text = "メモ選択 (" & _UseMemo.Count.ToString & ")"

                    For C1 = 0 To _UseMemo.Count - 1
                        _MI_SelMemo_Cal.DropDownItems.Add(_UseMemo.Item(C1))
                        _MI_SelMemo_Cal.DropDownItems(C1).Name = "_MI_SelMemo_" & C1.ToString("00")
                        AddHandler _MI_SelMemo_Cal.DropDownItems(C1).Click, AddressOf _WordClick2
                    Next C1
                End If
            End If

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub

    Private Sub _MI_MemoEdit_Cal_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _MI_MemoEdit_Cal.Click
        ' 日別メモ画面を表示

        Try
            _SelDt = _Requester
            Call _DtChg()
            Call _ReadMemo()

            _Form_Memo._B_Upd.Enabled = False
            _Form_Memo._B_Del.Enabled = False
            _Form_Memo._TB_Memo.Text = ""
            _Form_Memo._TB_Data.Text = ""

            ' The data text box is shown only when _DBVer is above 6.
            If _DBVer > 6 Then
                _Form_Memo._TB_Data.Visible = True
            Else
                _Form_Memo._TB_Data.Visible = False
            End If

            ' Both the start and end fields take the selected day as a yyyyMMdd integer, so the
            ' dialog opens on a single-day range.
            _Form_Memo._UD_Start.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))
            _Form_Memo._UD_End.IntDate = CInt(_SelDt.ToString("yyyyMMdd"))

            _Form_Memo.Text = "メモ処理 " & _SelDt.ToString("yy/MM/dd")

            _Form_Memo.ShowDialog()

            ' After the dialog closes, the month is re-read so edits show in the cells, and the
            ' edited day is made active again through the _Form_Cal instance.
            Call _ReadMonth(True)

            _Form_Cal._Cal.ActiveDate = _SelDt

        Catch ex As Exception
            Call _LogOut(ex)

        End Try

    End Sub

    Private Sub _MI_PrtRq_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _MI_PrtRq.Click

        Try
            ' Toggles the mark. A day marked "印" is cleared and the count goes down; any other
            ' value, empty included, sets a red "印" and the count goes up. _B_Prt stays enabled
            ' while _PrtCnt is above zero.
            If _Cal.GetRightMarked(_Requester) = "印" Then
                _Cal.SetRightMark(_Requester, "")
                _PrtCnt -= 1

                If _PrtCnt = 0 Then
                    _B_Prt.Enabled = False
                End If

            Else
                _Cal.SetRightMark(_Requester, "印")
                _Cal.SetRightMarkBackColor(_Requester, Color.Red)
                _PrtCnt += 1
                _B_Prt.Enabled = True

            End If

        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub

    Private Sub _MI_Ttl_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _MI_Ttl_Start.Click, _MI_Ttl_End.Click
        Dim A_TSL As ToolStripMenuItem

        Try
            ' One handler serves both range menu items and tells them apart by the sender's Name.
            A_TSL = DirectCast(sender, ToolStripMenuItem)

            If A_TSL.Name = "_MI_Ttl_Start" Then
                ' 集計開始日
                If _PrtTtlDt1 <> _NullDate AndAlso _
                    _PrtTtlDt1 <> _Requester AndAlso _
                    _Cal.GetLeftMarked(_PrtTtlDt1) = "始" Then
                    ' Clears the old start mark only when it sits on another day and still reads
                    ' "始", so a mark placed on that day since then is kept.
                    _Cal.SetLeftMark(_PrtTtlDt1, "")
                End If

                ' Choosing the current start day again removes it, leaving the start unset.
                If _Cal.GetLeftMarked(_Requester) = "始" Then
                    _Cal.SetLeftMark(_Requester, "")
                    _PrtTtlDt1 = _NullDate

                Else
                    _Cal.SetLeftMark(_Requester, "始")
                    _PrtTtlDt1 = _Requester

                End If

            Else
                ' 集計終了日
                If _PrtTtlDt2 <> _NullDate AndAlso _
                    _PrtTtlDt2 <> _Requester AndAlso _
                    _Cal.GetLeftMarked(_PrtTtlDt2) = "終" Then
                    ' Same rule as the start mark, applied to "終" and _PrtTtlDt2.
                    _Cal.SetLeftMark(_PrtTtlDt2, "")
                End If

                If _Cal.GetLeftMarked(_Requester) = "終" Then
                    _Cal.SetLeftMark(_Requester, "")
                    _PrtTtlDt2 = _NullDate
                Else
                    _Cal.SetLeftMark(_Requester, "終")
                    _PrtTtlDt2 = _Requester
                End If

            End If

            ' List printing needs both ends of the range set.
            If _PrtTtlDt1 <> _NullDate AndAlso _
                _PrtTtlDt2 <> _NullDate Then
                _B_Prt_All.Enabled = True
            Else
                _B_Prt_All.Enabled = False
            End If

        Catch ex As Exception
            Call _LogOut(ex)

        End Try

    End Sub

    Private Sub _MI_Preview_Cal_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _MI_Preview_Cal.Click
        Try
            ' The two flags choose what _PreView shows: here the single-day preview, and in the
            ' next handler the all-images preview.
            _AllPreview = False
            _DayPreview = True
            Call _PreView(True, False)

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub

    Private Sub _MI_AllPreview_Cal_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _MI_AllPreview_Cal.Click

        Try
            _AllPreview = True
            _DayPreview = False
            Call _PreView(True, False)

        Catch ex As Exception
            Call _LogOut(ex)
        End Try

    End Sub

    Private Sub _MI_SelPic_Cal_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _MI_SelPic_Cal.Click

        Try
            _DayPreview = True
            ' Shows the picture selection panel on the base form above the other controls.
            _Form_Base._P_PicSel.Visible = True
            _Form_Base._P_PicSel.BringToFront()

        Catch ex As Exception
            Call _LogOut(ex)
        End Try
    End Sub

    Public Sub _WordClick2(ByVal _Obj As Object, ByVal _EA As System.EventArgs)

        Dim TSMI_C As ToolStripMenuItem

        Try
            _SelDt = _Requester
            Call _DtChg()

            TSMI_C = DirectCast(_Obj, ToolStripMenuItem)
            ' Adds the clicked submenu text as a memo spanning only the right-clicked day, then
            ' re-reads the month so the cell shows it.
            Call _AdMemo(TSMI_C.Text, "", _SelDt, _SelDt)
            Call _ReadMonth(True)

        Catch ex As Exception
            Call _LogOut(ex)

        End Try

    End Sub

#End Region

#Region " * カレンダー操作"
    Private Sub _Cal_Click( _
        ByVal sender As Object, _
        ByVal e As OzCalendar.OzCellEventArgs) _
        Handles _Cal.CellClick

        Try
            ' Holding Ctrl during the click sets _OvrRdFrcWrt; this handler never clears it.
            If (Control.ModifierKeys And Keys.Control) = Keys.Control _
                Then _OvrRdFrcWrt = True

            _SelDt = CDate(e.CellDate)
            _SelDtBack = _SelDt
            ' Re-reads data only when the clicked day's month number differs from the last month
            ' handled, such as a leading or trailing day from an adjacent month.
            If _SelDt.Month <> _PrvMon Then
                _Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month

                Call _ReadMonth(True)
            End If
            _PrvMon = _SelDt.Month
            _PrvYear = _SelDt.Year

            Call _DtChg()

            ' The display mode changes when _Rq2Pain is False, or when _RqOpt2P is True. The
            ' matching graph request flag is set first, so _ChgDspMode knows which pane layout to
            ' redraw.
            If _Rq2Pain = False OrElse _RqOpt2P = True Then

                If _Rq2Pain = True Then
                    _RqGraf2P = True
                Else
                    _RqGraf1P = True
                End If

                _ChgDspMode()
            End If

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub

    Private Sub _Cal_RightClick( _
        ByVal sender As Object, _
        ByVal e As OzCalendar.OzCellEventArgs) _
        Handles _Cal.CellRightClick
        Dim PT1 As System.Drawing.Point

        Try
            _SelDt = CDate(e.CellDate)
            ' The right-clicked day becomes both the menu target and the day restored after a
            ' month change.
            _Requester = _SelDt
            _SelDtBack = _SelDt
            _RqSelDtBak = True

            _Cal.ActiveDate = _SelDt

            ' Opens the menu at the mouse pointer's screen position.
            PT1 = New Drawing.Point(Cursor.Position.X, Cursor.Position.Y)

            _CMS_Cal.Show(PT1)

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub

    Private Sub _Cal_MonthChanged( _
        ByVal sender As Object, _
        ByVal e As OzCalendar.OzCalendarEventArgs) _
        Handles _Cal.MonthChanged
        'カレンダーが月変更のNext/Prev/early/Lastを押された時に発生
        Dim C1 As Date

        Try
            ' The event gives the new month as yyyymm; it is turned into that month's first day.
            _SelDt = DateValue(e.CalendarYM.ToString("0000/00") & "/01")

            ' Leaves early when the month and year match the last ones handled, so the data is not
            ' re-read and the range marks are not reset twice.
            If _SelDt.Month = _PrvMon AndAlso _SelDt.Year = _PrvYear Then
                Exit Sub
            End If
            _Cal.StartYM = _SelDt.Year * 100 + _SelDt.Month

            Call _DtChg()
            Call _ReadMonth(True)

            ' Reactivates the last clicked or right-clicked day rather than the first of the
            ' month.
            _Cal.ActiveDate = _SelDtBack
            _RqSelDtBak = False

            ' Resets the range to the whole new month and enables list printing, as Shown does.
            C1 = DateValue(_Cal.StartYM.ToString("0000/00") & "/01")
            _Cal.SetLeftMark(C1, "始")
            _PrtTtlDt1 = C1
            C1 = C1.AddMonths(1).AddDays(-1)
            _Cal.SetLeftMark(C1, "終")
            _PrtTtlDt2 = C1
            _B_Prt_All.Enabled = True

            _PrvMon = _SelDt.Month
            _PrvYear = _SelDt.Year

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub

    Private Sub _Cal_DragEnter( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles _Cal.DragEnter

        Try
            ' Only file-list drops are accepted, and only as copies; any other data shows the
            ' no-drop cursor.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub

    Private Sub _Cal_DragDrop( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DragEventArgs)
        Dim S_Files() As String
        Dim S_Work As String
        Dim S_Ext As String

        Try
            ReDim S_Files(0)
            S_Files = DirectCast(e.Data.GetData(DataFormats.FileDrop, False), String())
            _DayPreview = True
            For Each S_Work In S_Files
                ' Extensions are lowercased before they are looked up in _ExtList and _SPIExtList.
                S_Ext = System.IO.Path.GetExtension(S_Work).ToLower

                If _ExtList.Contains(S_Ext) OrElse _
                    _SPIExtList.Contains(S_Ext) Then
                End If
            Next S_Work

        Catch ex As Exception
            Call _LogOut(ex)

        End Try
    End Sub

    Private Sub _Cal_CellDropFile( _
        ByVal sender As Object, _
        ByVal e As OzCalendar.OzCellEventArgs) _
        Handles _Cal.CellDropFile
        Dim sTarget As Date
        Dim sFile As String

        Try
            ' The event carries both the target cell's date and the dropped file's path.
            sTarget = CDate(e.CellDate)
            sFile = e.CellFile

            _DayPreview = True
            ' _SelDt is set to the day the file was dropped on, and shown as a cell click does,
            ' before _DropFile runs.
            _SelDt = sTarget
            Call _DtChg()
            Call _DropFile(sFile)

        Catch ex As Exception
            Call _LogOut(ex)

        End Try

    End Sub
#End Region

#End Region

End Class
