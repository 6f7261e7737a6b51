' Loads the selected day's schedule blocks and memos from the SQLite database and shows them in
' the list views and the month calendar. It also writes the default memo table. _ReadScd is the
' entry point: it picks a version-specific reader, which fills the shared _Scd list and _ScdCnt
' through _ScdRange and _AddScdItem. It may then offer a template, reads memos and rebuilds the
' lists with _MakScdList. _ReadMonth paints pictures, holidays and special days on the calendar
' grid before handing block marks to a version-specific month reader. Every path checks _DBVer and
' _DBStr first and logs exceptions instead of raising them.
Imports IWshRuntimeLibrary
Imports OzSPI
Imports OzTNLV
Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Partial Module Module1

	'デフォルトメモの書き込み
	Public Sub _Write_DftMemo()
		Try
			' Default memos need database version 7 or later and a connection string; otherwise
			' the table is left untouched.
			If _DBVer < 7 OrElse _DBStr = "" Then
				Return
			End If

			'デフォルトメモの消去
			Using _Con As New SQLiteConnection(_DBStr)
				Using _Cmd As New SQLiteCommand
					_Con.Open()
					_Cmd.Connection = _Con
					' The table is emptied before it is refilled from the text box, so the stored
					' rows mirror it. An all-blank text box leaves the table empty.
					_Cmd.CommandText = "Delete From デフォルトメモ"
					_Cmd.ExecuteNonQuery()
					_Con.Dispose()
				End Using
			End Using

			If Trim(_Form_Opt._TB_DftMemo.Text) = "" Then
				Return
			End If

			' Each non-blank line becomes one trimmed row, opened on its own connection. Text of
			' "a", "", " b" gives two rows, "a" and "b".
			For Each _Line As String In _Form_Opt._TB_DftMemo.Lines
				If Trim(_Line) <> "" Then
					Using _Con As New SQLiteConnection(_DBStr)
						Using _Cmd As New SQLiteCommand
							_Con.Open()
							_Cmd.Connection = _Con
							_Cmd.CommandText = "Insert Into デフォルトメモ (メモ) Values(@_memo)"
							_Cmd.Parameters.Clear()
							_Cmd.Parameters.Add("@_memo", DbType.String).Value = Trim(_Line)
							_Cmd.ExecuteNonQuery()
							_Con.Dispose()
						End Using
					End Using
				End If
			Next
		Catch ex As Exception
			' The delete has already run, so a failure part way leaves only the rows inserted
			' before it.
			_LogOut(ex)
		End Try
	End Sub

	'予定テーブル読込み
	Public Sub _ReadScd()
		Try
			' A version of 0 means no database is open.
			If _DBVer = 0 OrElse _DBStr = "" Then
				Return
			End If
			_Form_Base._Sts.Text = "データ読込み中"
			_Form_Base.Refresh()

			' Versions 6 and 7 store full date-times in 予定データ. Any other nonzero version is read
			' from the version-5 ScheData layout.
			If _DBVer = 7 OrElse _DBVer = 6 Then
				_ReadScdNew()
			Else
				_ReadScdOld()
			End If

			' A template is offered only when the read found no blocks, templates are allowed and
			' the selected month equals _PrvMon. A forced write copies template -1 without asking.
			' Otherwise, unless asking is suppressed, list entry n copies template n-1, so entry 0
			' copies nothing.
			If _ScdCnt = 0 AndAlso _AlwDft AndAlso _SelDt.Month = _PrvMon Then
				If _RqFrcWrt OrElse _OvrRdFrcWrt Then
					_CopyTmplt(-1)
				ElseIf Not _RqNoAskTmplt Then
					_Form_Tmplt.ShowDialog()
					If _Form_Tmplt._LB.SelectedIndices(0) > 0 Then
						_CopyTmplt(_Form_Tmplt._LB.SelectedIndices(0) - 1)
					End If
				End If
			End If
			' The one-shot override is cleared whether or not a template was copied.
			_OvrRdFrcWrt = False

			' _CurZn is reset before the memos are read and the lists are rebuilt from the fresh
			' _Scd.
			_CurZn = -1
			_ReadMemo()
			_MakScdList()

			_Form_Base._Sts.Text = "読込み終了"
			_Form_Base.Refresh()
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	'List作成
	Public Sub _MakScdList()
		Try
			If _DBVer = 0 OrElse _DBStr = "" Then
				Return
			End If
			' Both lists are cleared first, so the early return below leaves them empty.
			_Form_List._LV_Scd.Items.Clear()
			_Form_List._LV_Memo.Items.Clear()

			' _Dic counts pictures per HHmm start in the selected day's Photos folder. Names whose
			' first four characters are not an integer are skipped, and 9999 marks a whole-day
			' picture. For example, 0930_001.jpg and 0930_002.jpg give _Dic(930) = 2.
			Dim _Dic As New Dictionary(Of Integer, Integer)
			Dim _AllPic As String = _MyPath & "\" & "Photos" & "\" & _SelDt.ToString("yyMMdd")
			Dim _Flg As Boolean = False
			_DayImg = False
			_AllImg = False

			_Form_Graf._L_AllPic.Visible = False
			If Directory.Exists(_AllPic) Then
				For Each _Pic As String In Directory.GetFiles(_AllPic)
					' _AllImg and the label are set by any file in the folder, even one whose name
					' is skipped below.
					If Not _Flg Then
						_Flg = True
						_AllImg = True
						_Form_Graf._L_AllPic.Visible = True
					End If
					Dim _F As String = Path.GetFileName(_Pic)
					Dim _Time As Integer
					If _F.Length < 4 OrElse Not Integer.TryParse(_F.Substring(0, 4), _Time) Then
						Continue For
					End If
					If _Time = 9999 Then
						_DayImg = True
					Else
						If _Dic.Count = 0 OrElse Not _Dic.ContainsKey(_Time) Then
							_Dic.Add(_Time, 1)
						Else
							_Dic.Item(_Time) += 1
						End If
					End If
				Next
			End If

			' Nothing is listed when there are no memos and either no blocks or no items. The
			' column widths then stay as they were.
			If (_ScdCnt = 0 OrElse _ItemCnt = 0) AndAlso _MemoCnt = 0 Then
				Return
			End If

			If _ScdCnt > 0 Then
				For _Cnt As Integer = 0 To _ScdCnt - 1
					Dim _ScdItem As _ScdStrct = _Scd(_Cnt)
					Dim _LVI As New ListViewItem
					' A time on the selected day gets two spaces, an earlier day gets 前 and a
					' later day gets 翌. A block from 22:00 the day before to 02:00 shows 前22:00
					' and   02:00.
					If _ScdItem._DtTm1.Date = _SelDt Then
						_LVI.Text = _ScdItem._DtTm1.ToString("  HH:mm")
					ElseIf _ScdItem._DtTm1.Date < _SelDt Then
						_LVI.Text = _ScdItem._DtTm1.ToString("前HH:mm")
					ElseIf _ScdItem._DtTm1.Date > _SelDt Then
						_LVI.Text = _ScdItem._DtTm1.ToString("翌HH:mm")
					End If
					If _ScdItem._DtTm2.Date = _SelDt Then
						_LVI.SubItems.Add(_ScdItem._DtTm2.ToString("  HH:mm"))
					ElseIf _ScdItem._DtTm2.Date < _SelDt Then
						_LVI.SubItems.Add(_ScdItem._DtTm2.ToString("前HH:mm"))
					ElseIf _ScdItem._DtTm2.Date > _SelDt Then
						_LVI.SubItems.Add(_ScdItem._DtTm2.ToString("翌HH:mm"))
					End If
					' _Item is zero-based, while a block's item number counts from 1.
					_LVI.SubItems.Add(_Item(_ScdItem._Item - 1)._ItemName)
					' Only the first element of _GetKana's result is shown; Nothing gives an empty
					' cell.
					_GK = _GetKana(_ScdItem._Comment)
					If _GK IsNot Nothing Then
						_LVI.SubItems.Add(_GK(0))
					Else
						_LVI.SubItems.Add("")
					End If
					If _ScdItem._BgnScd = 0 Then
						_LVI.SubItems.Add("")
					Else
						' Action codes are shown by their _ActS names, and code 0 leaves the cell
						' empty.
						_LVI.SubItems.Add(CType(_ScdItem._BgnScd, _ActS).ToString)
					End If
					' For begin action 6 the cell shows minutes before. The value is the notice
					' time from version 6 on, or the begin action data in version 5.
					If _ScdItem._BgnScd = 6 Then
						If _DBVer > 5 Then
							_LVI.SubItems.Add(_ScdItem._NoticeTime.ToString & "分前")
						Else
							_LVI.SubItems.Add(_ScdItem._ActData1 & "分前")
						End If
					Else
						_LVI.SubItems.Add(_ScdItem._ActData1)
					End If
					If _ScdItem._EndScd = 0 Then
						_LVI.SubItems.Add("")
					Else
						_LVI.SubItems.Add(CType(_ScdItem._EndScd, _ActS).ToString)
					End If
					_LVI.SubItems.Add(_ScdItem._ActData2)
					' Pictures are matched by the block's HHmm start. A match also sets _Img and
					' writes the block back to _Scd at the same index.
					If _Flg AndAlso _Dic.ContainsKey(_ScdItem._TimeS1) Then
						_LVI.SubItems.Add(_Dic.Item(_ScdItem._TimeS1).ToString & "枚")
						_ScdItem._Img = True
						_Scd(_Cnt) = _ScdItem
					Else
						_LVI.SubItems.Add("無し")
					End If
					_LVI.SubItems.Add(_ScdItem._SubData)
					_Form_List._LV_Scd.Items.Add(_LVI)
				Next
			End If
			' Width -2 fits a column to its contents and header; the two action-data columns are
			' fixed at 85 pixels.
			_Form_List._LV_Scd.Columns(0).Width = -2
			_Form_List._LV_Scd.Columns(1).Width = -2
			_Form_List._LV_Scd.Columns(2).Width = -2
			_Form_List._LV_Scd.Columns(3).Width = -2
			_Form_List._LV_Scd.Columns(4).Width = -2
			_Form_List._LV_Scd.Columns(5).Width = 85
			_Form_List._LV_Scd.Columns(6).Width = -2
			_Form_List._LV_Scd.Columns(7).Width = 85
			_Form_List._LV_Scd.Columns(8).Width = -2
			_Form_List._LV_Scd.Columns(9).Width = -2

			' Memo start and end dates are shown as MM/dd. Up to version 5 those three columns are
			' hidden with width 0.
			If _MemoCnt > 0 Then
				For Each _MemoItem As _MemoStrct In _Memo
					Dim _LVI As New ListViewItem
					_GK = _GetKana(_MemoItem._Memo)
					If _GK IsNot Nothing Then
						_LVI.Text = _GK(0)
					Else
						_LVI.Text = ""
					End If
					_LVI.SubItems.Add(_MemoItem._StartDt.ToString("MM/dd"))
					_LVI.SubItems.Add(_MemoItem._EndDt.ToString("MM/dd"))
					_LVI.SubItems.Add(_MemoItem._MemoData)
					_Form_List._LV_Memo.Items.Add(_LVI)
				Next
				_Form_List._LV_Memo.Columns(0).Width = -2
				If _DBVer > 5 Then
					_Form_List._LV_Memo.Columns(1).Width = -2
					_Form_List._LV_Memo.Columns(2).Width = -2
					_Form_List._LV_Memo.Columns(3).Width = -2
				Else
					_Form_List._LV_Memo.Columns(1).Width = 0
					_Form_List._LV_Memo.Columns(2).Width = 0
					_Form_List._LV_Memo.Columns(3).Width = 0
				End If
			End If
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	'月次表示読込み
	Public Sub _ReadMonth(ByVal _AllDay As Boolean)
		Try
			If _DBVer = 0 OrElse _DBStr = "" Then
				Return
			End If
			Dim _S1 As String, _S2 As String
			Dim _A() As String
			Dim _Sc As IWshShortcut
			Dim _Dt1 As Date, _Dt2 As Date, _S As Date, _E As Date
			Dim _DT As Date, _MarkDt As Date
			' All-day mode clears and repaints the whole grid from MinDate to MaxDate and moves it
			' to the selected month. Otherwise only the selected day is cleared and redrawn.
			If _AllDay Then
				_Form_Cal._Cal.ValidDateBackColor = Color.LightGray
				_Form_Cal._Cal.ClearText(0)
				If _Form_Cal._Cal.StartYM <> _SelDt.Year * 100 + _SelDt.Month Then
					_Form_Cal._Cal.StartYM = CInt(_SelDt.ToString("yyyyMM"))
				End If
				_Form_Base._Sts.Text = "月次データ読込み中"
				_Form_Base.Refresh()
				_S = DateValue(_SelDt.ToString("yyyy/MM") & "/01")
				' _E is one month after _S less one day, so it is the selected month's last day.
				_E = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, _S))
				_Dt1 = _Form_Cal._Cal.MinDate
				_Dt2 = _Form_Cal._Cal.MaxDate
			Else
				_S = _SelDt
				_E = _SelDt
				_Dt1 = _SelDt
				_Dt2 = _SelDt
				_Form_Cal._Cal.ActiveDate = _SelDt
				_Form_Cal._Cal.SetForeImage(_SelDt, "")
				_Form_Cal._Cal.SetBackColor(_SelDt, Color.LightGray, False)
				_Form_Cal._Cal.SetText(_SelDt, "")
			End If
			' Today is shaded pink only while the grid starts at the current month.
			If _Form_Cal._Cal.StartYM = CInt(Today.ToString("yyyyMM")) Then
				_Form_Cal._Cal.SetBackColor(Today, Color.LightPink, False)
			End If
			' Each day's image is its first file in name order. Only extensions in _ExtList or
			' _SPIExtList are drawn.
			For _Cnt As Integer = 0 To CInt(DateDiff(DateInterval.Day, _Dt1, _Dt2))
				_DT = DateAdd(DateInterval.Day, _Cnt, _Dt1)
				_Form_Cal._Cal.SetText(_DT, "")
				_S1 = _MyPath & "\" & "Photos" & "\" & _DT.ToString("yyMMdd")
				If Not Directory.Exists(_S1) Then
					Continue For
				End If
				_A = Directory.GetFiles(_S1)
				Array.Sort(_A)      ' name order, as Windows lists a folder (Mono lists it unsorted)
				If _A.Length = 0 Then
					Continue For
				End If
				_S1 = _A(0)
				_S2 = Path.GetExtension(_S1)
				' A shortcut is resolved through the shell object to its target. A missing target
				' leaves the day without an image.
				If _S2 = ".lnk" Then
					_Sc = DirectCast(_Shell.CreateShortcut(_S1), IWshShortcut)
					If Not File.Exists(_Sc.TargetPath) Then
						Continue For
					End If
					_S1 = _Sc.TargetPath
					_S2 = Path.GetExtension(_S1).ToLower
				End If
				If _ExtList.Contains(_S2) OrElse _SPIExtList.Contains(_S2) Then
					_Form_Cal._Cal.SetForeImage(_DT, _S1)
				End If
			Next
			' Holidays are yyyyMMdd integers tested against the grid's range. Colours are set in
			' both modes, but names are added only in all-day mode or on the selected day.
			If _HolidayList.Count > 0 Then
				For _Cnt As Integer = 0 To _HolidayList.Count - 1
					If _HolidayList(_Cnt) >= CInt(_Dt1.ToString("yyyyMMdd")) AndAlso _HolidayList(_Cnt) <= CInt(_Dt2.ToString("yyyyMMdd")) Then
						Dim _Int As Integer = _HolidayList(_Cnt)
						' The 0000/00/00 format turns the yyyyMMdd integer into slash-separated
						' text that DateValue parses.
						_DT = DateValue(_Int.ToString("0000/00/00"))
						_Form_Cal._Cal.SetDateColor(_DT, Color.Red)
						_Form_Cal._Cal.SetForeColor(_DT, Color.Red)
						If _AllDay OrElse _DT = _SelDt Then
							_Form_Cal._Cal.AppendText(_DT, _HolidayNameList(_Cnt), True)
						End If
					End If
				Next
			End If
			If _SpecialDayList.Count > 0 Then
				For _Cnt As Integer = 0 To _SpecialDayList.Count - 1
					' Special days are stored as MMdd with no year. When the grid crosses New
					' Year, a late-year day takes the year of _Dt1 and an early-year day takes the
					' year of _Dt2. The month's own first and last day count as well.
					If _SpecialDayList(_Cnt) >= CInt(_Dt1.ToString("MMdd")) AndAlso _SpecialDayList(_Cnt) >= CInt(_S.ToString("MMdd")) Then
						' Take a grid running from MMdd 1126 to 0106 that shows month 12 (_S 1201,
						' _E 1231). Special day 1225 passes the first test and takes _Dt1's year.
						' Day 0103 fails it, passes the second and takes _Dt2's year.
						_DT = DateValue(_Dt1.Year.ToString() & _SpecialDayList(_Cnt).ToString("/00/00"))
					ElseIf _SpecialDayList(_Cnt) <= CInt(_Dt2.ToString("MMdd")) AndAlso _SpecialDayList(_Cnt) <= CInt(_E.ToString("MMdd")) Then
						_DT = DateValue(_Dt2.Year.ToString() & _SpecialDayList(_Cnt).ToString("/00/00"))
					ElseIf _SpecialDayList(_Cnt) >= CInt(_Dt1.ToString("MMdd")) AndAlso _SpecialDayList(_Cnt) <= CInt(_Dt2.ToString("MMdd")) Then
						_DT = DateValue(_Dt1.Year.ToString() & _SpecialDayList(_Cnt).ToString("/00/00"))
					Else
						Continue For
					End If
					' Special-day colours replace the holiday red. Holidays and Sundays are
					' crimson, Saturdays green and other days dark magenta.
					If _HolidayList.Contains(CInt(_DT.ToString("yyyyMMdd"))) OrElse _DT.DayOfWeek = DayOfWeek.Sunday Then
						_Form_Cal._Cal.SetDateColor(_DT, Color.Crimson)
						_Form_Cal._Cal.SetForeColor(_DT, Color.Crimson)
					ElseIf _DT.DayOfWeek = DayOfWeek.Saturday Then
						_Form_Cal._Cal.SetDateColor(_DT, Color.Green)
						_Form_Cal._Cal.SetForeColor(_DT, Color.Green)
					Else
						_Form_Cal._Cal.SetDateColor(_DT, Color.DarkMagenta)
						_Form_Cal._Cal.SetForeColor(_DT, Color.DarkMagenta)
					End If
					If _AllDay OrElse _DT = _SelDt Then
						_Form_Cal._Cal.AppendText(_DT, _SpecialDayNameList(_Cnt), True)
					End If
				Next
			End If
			' Block marks come from the version-specific reader, given both the grid range and the
			' month range.
			If _DBVer > 5 Then
				_ReadMonthNew(_AllDay, _Dt1, _Dt2, _S, _E)
			Else
				_ReadMonthOld(_AllDay, _Dt1, _Dt2, _S, _E)
			End If
			_Form_Cal._Cal.ActiveDate = _SelDt
			_Form_Cal._B_Prt.Enabled = False
			' The first and last days of the StartYM month get 始 and 終 marks and become the print
			' range. Print-all is enabled and single print is disabled.
			_MarkDt = DateValue(_Form_Cal._Cal.StartYM.ToString("0000/00") & "/01")
			_Form_Cal._Cal.SetLeftMark(_MarkDt, "始")
			_PrtTtlDt1 = _MarkDt
			_MarkDt = _MarkDt.AddMonths(1).AddDays(-1)
			_Form_Cal._Cal.SetLeftMark(_MarkDt, "終")
			_PrtTtlDt2 = _MarkDt
			_Form_Cal._B_Prt_All.Enabled = True
			_Form_Cal._Cal.Refresh()
			If _AllDay Then
				_Form_Base._Sts.Text = "月次データ読込み終了"
			End If
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	'月次データ読込み(Old)
	Public Sub _ReadMonthOld(ByVal _AllDay As Boolean, ByVal _ReadDt1 As DateTime, ByVal _ReadDt2 As DateTime, ByVal _ThisMonth1 As DateTime, ByVal _ThisMonth2 As DateTime)
		Try
			Dim _Dt As Date

			Using _Con As New SQLiteConnection(_DBStr)
				Using _Cmd As New SQLiteCommand
					_Con.Open()
					_Cmd.Connection = _Con
					' Blocks show as [remark] and ScheData2 rows as <remark>. Khaki shading is
					' limited to the displayed month and skips today, so today's pink stays.
					_Cmd.CommandText = "Select * From ScheData Where YMD >= @_dt1 And YMD <= @_dt2 Order By YMD,Time1"
					_Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _ReadDt1
					_Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _ReadDt2
					Using _R As SQLiteDataReader = _Cmd.ExecuteReader()
						Do While _R.Read
							With _R
								_Dt = CDate(.Item("YMD"))
								If _Dt >= _ThisMonth1 AndAlso _Dt <= _ThisMonth2 AndAlso _Dt <> Today Then
									_Form_Cal._Cal.SetBackColor(_Dt, Color.Khaki, False)
								End If
								_GK = _GetKana(_ChgStr(.Item("Remark")))
								If _GK IsNot Nothing AndAlso _GK(0) <> "" Then
									' A remark that is a valid path is shown only as its file name
									' without extension.
									If _PathValid(_GK(0)) Then
										_GK(0) = Path.GetFileNameWithoutExtension(_GK(0))
									End If
									_Form_Cal._Cal.AppendText(_Dt, "[" & _GK(0) & "]", True)
								End If
							End With
						Loop
					End Using
					_Con.Dispose()
				End Using
			End Using

			Using _Con As New SQLiteConnection(_DBStr)
				Using _Cmd As New SQLiteCommand
					_Con.Open()
					_Cmd.Connection = _Con
					_Cmd.CommandText = "Select * From ScheData2 Where YMD >= @_dt1 And YMD <= @_dt2 Order By YMD,RqsDt"
					_Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _ReadDt1
					_Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _ReadDt2
					Using _R As SQLiteDataReader = _Cmd.ExecuteReader()
						Do While _R.Read
							With _R
								_Dt = CDate(.Item("YMD"))
								If _Dt >= _ThisMonth1 AndAlso _Dt <= _ThisMonth2 AndAlso _Dt <> Today Then
									_Form_Cal._Cal.SetBackColor(_Dt, Color.Khaki, False)
								End If
								_GK = _GetKana(_ChgStr(.Item("Remark")))
								If _GK IsNot Nothing AndAlso _GK(0) <> "" Then
									_Form_Cal._Cal.AppendText(_Dt, "<" & _GK(0) & ">", True)
								End If

							End With
						Loop
					End Using
					_Con.Dispose()
				End Using
			End Using
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	'予定データ読込み(DB Ver 6/7)
	Public Sub _ReadScdNew()
		Try
			Dim _Dt1 As Date, _Dt2 As Date
			' _Scd is emptied before the read, so a failing read leaves only the blocks added
			' before the error.
			_ScdRange(_Dt1, _Dt2)
			_Scd.Clear()
			_ScdCnt = 0

			Using _Con As New SQLiteConnection(_DBStr)
				Using _Cmd As New SQLiteCommand
					_Con.Open()
					_Cmd.Connection = _Con
					' Every block that overlaps the read range, in start order.
					_Cmd.CommandText = "Select * From 予定データ Where 終了日時 > @_dt1 And 開始日時 < @_dt2 Order By 開始日時,終了日時"
					_Cmd.Parameters.Add("@_dt1", DbType.DateTime).Value = _Dt1
					_Cmd.Parameters.Add("@_dt2", DbType.DateTime).Value = _Dt2
					Using _R As SQLiteDataReader = _Cmd.ExecuteReader()
						Do While _R.Read
							With _R
								' アイテム補助データ exists from version 7 on.
								Dim _SubData As String = ""
								If _DBVer >= 7 Then _SubData = _ChgStr(.Item("アイテム補助データ"))
								_AddScdItem(_ChgInt(.Item("ID")), CDate(.Item("開始日時")), CDate(.Item("終了日時")),
											_ChgInt(.Item("アイテムNo")), _ChgInt(.Item("開始時動作")), _ChgInt(.Item("終了時動作")),
											_ChgStr(.Item("開始時動作データ")), _ChgStr(.Item("終了時動作データ")), _ChgInt(.Item("予告時間")),
											_ChgStr(.Item("コメント")), _SubData)
							End With
						Loop
					End Using
					_Con.Dispose()
				End Using
			End Using
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	'予定データ読込み(DB Ver 5)
	Public Sub _ReadScdOld()
		Try
			Dim _Dt1 As Date, _Dt2 As Date
			Dim _Ymd As Date, _DtTm1 As Date, _DtTm2 As Date
			_ScdRange(_Dt1, _Dt2)
			_Scd.Clear()
			_ScdCnt = 0

			Using _Con As New SQLiteConnection(_DBStr)
				Using _Cmd As New SQLiteCommand
					_Con.Open()
					_Cmd.Connection = _Con
					' A ScheData row is one day's HHmm span (an end of 2400 is midnight). Its begin and
					' end action data are the SpecialAction rows of the same YMD and Time1, kinds 1 and 2.
					_Cmd.CommandText = "Select S.*,S.ROWID As _RowID," &
									   "(Select ActData From SpecialAction A Where A.YMD = S.YMD And A.Time1 = S.Time1 And A.Begin_End = 1) As _Act1," &
									   "(Select ActData From SpecialAction A Where A.YMD = S.YMD And A.Time1 = S.Time1 And A.Begin_End = 2) As _Act2 " &
									   "From ScheData S Where S.YMD >= @_dt1 And S.YMD <= @_dt2 Order By S.YMD,S.Time1"
					' Only the date parts are bound, so whole days are fetched. A range from
					' yesterday noon to tomorrow noon fetches all three days.
					_Cmd.Parameters.Add("@_dt1", DbType.Date).Value = _Dt1.Date
					_Cmd.Parameters.Add("@_dt2", DbType.Date).Value = _Dt2.Date
					Using _R As SQLiteDataReader = _Cmd.ExecuteReader()
						Do While _R.Read
							With _R
								_Ymd = CDate(.Item("YMD")).Date
								' Time1 and Time2 are HHmm, so multiplying by 100 gives HHmmss;
								' 2130 becomes 213000.
								_DtTm1 = _IntTimeL2Dt(_Ymd, _ChgInt(.Item("Time1")) * 100)
								_DtTm2 = _IntTimeL2Dt(_Ymd, _ChgInt(.Item("Time2")) * 100)
								' Whole days are read, so blocks outside the range are dropped here.
								' Version 5 has no notice time or sub data; a notice preset is the
								' begin action data.
								If _DtTm2 > _Dt1 AndAlso _DtTm1 < _Dt2 Then
									' The row's ROWID is used as the block ID.
									_AddScdItem(_ChgInt(.Item("_RowID")), _DtTm1, _DtTm2,
												_ChgInt(.Item("ItemCd")), _ChgInt(.Item("BeginScd")), _ChgInt(.Item("EndScd")),
												_ChgStr(.Item("_Act1")), _ChgStr(.Item("_Act2")), 0, _ChgStr(.Item("Remark")), "")
								End If
							End With
						Loop
					End Using
					_Con.Dispose()
				End Using
			End Using
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	' The range read for the selected day. It reaches back to yesterday noon and on to tomorrow noon
	' when _BlockTimeMod can show that half: a shift to the previous or next day, the chase view, or
	' an automatic next-day shift that _ShiftChk may still switch on today without a new read.
	Private Sub _ScdRange(ByRef _Dt1 As Date, ByRef _Dt2 As Date)
		Try
			' With no shift the range is the selected day from its midnight to the next. Both
			' readers keep only blocks that overlap it, so a block ending exactly at _Dt1 is left
			' out.
			_Dt1 = _SelDt
			_Dt2 = _SelDt.AddDays(1)
			If _RqChase OrElse _FrcShiftPrv OrElse _ShiftedPrv Then _Dt1 = _SelDt.AddHours(-12)
			' Noon yesterday is 12 hours before _SelDt, and noon tomorrow is 36 hours after it.
			If _RqChase OrElse _FrcShiftNxt OrElse _ShiftedNxt OrElse (_AutoShift AndAlso _SelDt = Today AndAlso _MixTime > 0) Then
				_Dt2 = _SelDt.AddHours(36)
			End If
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	' Adds one block read from the database to _Scd. _Rct is left empty for _Graf to fill.
	Private Sub _AddScdItem(_ID As Integer, _DtTm1 As Date, _DtTm2 As Date, _ItemNo As Integer, _Bgn As Integer, _End As Integer,
							_ActData1 As String, _ActData2 As String, _Notice As Integer, _Comment As String, _SubData As String)
		Try
			Dim _Wk As New _ScdStrct
			With _Wk
				' _ScdCnt is kept equal to _Scd.Count after each add, which the list and template
				' logic rely on.
				._ScdID = _ID
				._DtTm1 = _DtTm1
				._DtTm2 = _DtTm2
				._Item = _ItemNo
				._BgnScd = _Bgn
				._EndScd = _End
				._ActData1 = _ActData1
				._ActData2 = _ActData2
				._NoticeTime = _Notice
				._Comment = _Comment
				._SubData = _SubData
				' HHmm of the real start and end, whatever their day; a block ending at midnight ends at 0.
				._TimeS1 = _Dt2IntTimeL(_DtTm1) \ 100
				._TimeS2 = _Dt2IntTimeL(_DtTm2) \ 100
				' The start as seen from the selected day: 0 when the block began the day before, 9999
				' when it lies outside the day, so _Time_Ope_Elapsed never runs another day's block.
				If _DtTm2 <= _SelDt OrElse _DtTm1 >= _SelDt.AddDays(1) Then
					._TimeS1Chk = 9999
				ElseIf _DtTm1 < _SelDt Then
					' A block from 22:00 the day before to 02:00 keeps _TimeS1 = 2200 but gets
					' _TimeS1Chk = 0.
					._TimeS1Chk = 0
				Else
					._TimeS1Chk = ._TimeS1
				End If
				' Pictures of a block are kept in its start day's folder as HHmm_nnn.*.
				Dim _Dir As String = _MyPath & "\Photos\" & _DtTm1.ToString("yyMMdd")
				' Only files named with the four-digit start count, such as 0930_*.* for a 9:30
				' start. This is the same key _MakScdList uses.
				._Img = Directory.Exists(_Dir) AndAlso Directory.GetFiles(_Dir, ._TimeS1.ToString("0000") & "_*.*").Length > 0
				' Only today's blocks that have not ended yet are left for _Time_Ope_Elapsed to run.
				._Done = _SelDt <> Today OrElse _DtTm2 <= Now
			End With
			_Scd.Add(_Wk)
			' The count is refreshed here so that every reader leaves _ScdCnt matching _Scd.
			_ScdCnt = _Scd.Count
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

End Module
