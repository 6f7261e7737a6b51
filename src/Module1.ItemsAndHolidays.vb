' Loads the item master table into the options form's item grid, with the two colour columns
' turned into drop-down lists, and writes the first twenty grid rows back by item number; it also
' sets toggle-button icons from image files, looks up an item number by name, and loads or saves
' the holiday list. Each database routine opens its own SQLite connection from _DBStr and picks
' table and column names from _DBVer: 7 and 6 use the Japanese-named table, 7 adds two more
' columns, and any other non-zero value uses ItemMaster. Holidays live in the shared parallel
' lists _HolidayList (dates as yyyyMMdd integers) and _HolidayNameList, and are echoed as text
' lines in _TB_HoliD. At version 7 an existing Holiday.txt is written to the database and moved to
' BackUp, so later reads come from the database. _UpdItem depends on the row and column order set
' up by _Make_DGV_Item, and every routine sends exceptions to _LogOut and stops there.
Imports System.Data.SQLite
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Partial Module Module1

#Region "API関連 200531"
#End Region

#Region "Form Instance"

#Region "Form_Opt((DataGridView Design)._DGV_Item"
    ''' <summary>
    ''' Rebuilds the item grid from scratch on each call: the table is auto-bound so the grid
    ''' generates its columns, which are then renamed, and the two colour columns are swapped for
    ''' combo columns bound to the same data fields.
    ''' </summary>
    Public Sub _Make_DGV_Item()

        Try
            ' With no version or connection string the grid is left exactly as it was.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            ' Unbind, then clear: unbinding drops only the generated columns, and the colour
            ' columns inserted last time would stay in front of the new ones.
            If _Form_Opt._DGV_Item.Rows.Count > 0 Then _Form_Opt._DGV_Item.DataSource = Nothing
            _Form_Opt._DGV_Item.Columns.Clear()
            _Form_Opt._DGV_Item.AutoGenerateColumns = True
            _ColList.Clear()
            ' The copy target is declared with upper bound ArrColor.Length, so it has one more
            ' slot than there are KnownColor values; that last slot holds the enum's default zero
            ' value and also becomes a list entry.
            Dim ArrColor() As KnownColor = DirectCast([Enum].GetValues(GetType(KnownColor)), KnownColor())
            Dim ArrColorADD(ArrColor.Length) As KnownColor
            Array.Copy(ArrColor, ArrColorADD, ArrColor.Length)
            Dim colColumn_BC As New DataGridViewComboBoxColumn()
            Dim colColumn_FC As New DataGridViewComboBoxColumn()
            colColumn_BC.MaxDropDownItems = 20
            colColumn_FC.MaxDropDownItems = 20
            Dim _Idx As Integer
            ' Both combo columns and _ColList get the same entries in the same order. A stored
            ' colour text not in this list makes the grid raise its DataError event when the cell
            ' is shown.
            For _Idx = 0 To ArrColorADD.Length - 1
                colColumn_BC.Items.Add(ArrColorADD(_Idx).ToString)
                colColumn_FC.Items.Add(ArrColorADD(_Idx).ToString)
                _ColList.Add(ArrColorADD(_Idx).ToString)
            Next

            ' Hidden before any database work, so it stays hidden for versions other than 7 and
            ' whenever filling fails.
            _Form_Opt._L_DB7.Visible = False
            Using _SqCn As New SQLiteConnection(_DBStr)
                Using _Sqcm As New SQLiteCommand
                    _SqCn.Open()
                    _Sqcm.Connection = _SqCn
                    ' _DS1 is replaced on every call; the grid binds to its first table, which is
                    ' the one just filled.
                    _DS1 = New DataSet("ItemWk")
                    ' Version 7 expects at least eight columns in table order: number, name, back
                    ' colour, fore colour, enabled flag, reading, and the two extra fields at
                    ' indexes 6 and 7 that _UpdItem writes back.
                    If _DBVer = 7 Then
                        Using _da1 As New SQLiteDataAdapter("Select * From アイテムマスター", _SqCn)
                            _da1.Fill(_DS1, "ItemWk")
                            _Form_Opt._DGV_Item.DataSource = _DS1.Tables(0)
                            _Form_Opt._DGV_Item.Columns(0).HeaderText = "No."
                            _Form_Opt._DGV_Item.Columns(1).HeaderText = "アイテム名"
                            _Form_Opt._DGV_Item.Columns(2).HeaderText = "背景色"
                            _Form_Opt._DGV_Item.Columns(3).HeaderText = "文字色"
                            _Form_Opt._DGV_Item.Columns(4).HeaderText = "使"
                            _Form_Opt._DGV_Item.Columns(5).HeaderText = "読み"
                            _Form_Opt._DGV_Item.Columns(6).HeaderText = "補助"
                            _Form_Opt._DGV_Item.Columns(7).HeaderText = "説明"
                            _Form_Opt._DGV_Item.Columns(0).Name = "No"
                            _Form_Opt._DGV_Item.Columns(1).Name = "アイテム名"
                            _Form_Opt._DGV_Item.Columns(2).Name = "背景色"
                            _Form_Opt._DGV_Item.Columns(3).Name = "文字色"
                            _Form_Opt._DGV_Item.Columns(4).Name = "有効"
                            _Form_Opt._DGV_Item.Columns(5).Name = "読み"
                            _Form_Opt._DGV_Item.Columns(6).Name = "補"
                            _Form_Opt._DGV_Item.Columns(7).Name = "説明"

                            _Form_Opt._DGV_Item.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter  '150523
                            _Form_Opt._DGV_Item.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter  '150523
                            colColumn_BC.DataPropertyName = "背景色"
                            ' Inserting at the generated column's index and then removing that
                            ' column keeps the combo at the same position (2 for back colour, 3
                            ' for fore colour), which _UpdItem relies on when it reads cells by
                            ' index.
                            _Form_Opt._DGV_Item.Columns.Insert(_Form_Opt._DGV_Item.Columns("背景色").Index, colColumn_BC)
                            _Form_Opt._DGV_Item.Columns.Remove("背景色")
                            ' The name is given only after the generated column is removed, so the
                            ' lookup and removal by name above never meet two columns with the
                            ' same name.
                            colColumn_BC.Name = "背景色"
                            colColumn_BC.HeaderText = "背景色"
                            colColumn_BC.DisplayStyleForCurrentCellOnly = True

                            colColumn_FC.DataPropertyName = "文字色"
                            _Form_Opt._DGV_Item.Columns.Insert(_Form_Opt._DGV_Item.Columns("文字色").Index, colColumn_FC)
                            _Form_Opt._DGV_Item.Columns.Remove("文字色")
                            colColumn_FC.Name = "文字色"
                            colColumn_FC.HeaderText = "文字色"
                            colColumn_FC.DisplayStyleForCurrentCellOnly = True
                        End Using
                        ' The label is shown only when the version 7 fill and column setup ran
                        ' without an exception.
                        _Form_Opt._L_DB7.Visible = True
                    ElseIf _DBVer = 6 Then
                        Using _da1 As New SQLiteDataAdapter("Select * From アイテムマスター", _SqCn)
                            _da1.Fill(_DS1, "ItemWk")
                            _Form_Opt._DGV_Item.DataSource = _DS1.Tables(0)
                            _Form_Opt._DGV_Item.Columns(0).HeaderText = "No."
                            _Form_Opt._DGV_Item.Columns(1).HeaderText = "アイテム名"
                            _Form_Opt._DGV_Item.Columns(2).HeaderText = "背景色"
                            _Form_Opt._DGV_Item.Columns(3).HeaderText = "文字色"
                            _Form_Opt._DGV_Item.Columns(4).HeaderText = "使"
                            _Form_Opt._DGV_Item.Columns(5).HeaderText = "読み"
                            _Form_Opt._DGV_Item.Columns(0).Name = "No."
                            _Form_Opt._DGV_Item.Columns(1).Name = "アイテム名"
                            _Form_Opt._DGV_Item.Columns(2).Name = "背景色"
                            _Form_Opt._DGV_Item.Columns(3).Name = "文字色"
                            _Form_Opt._DGV_Item.Columns(4).Name = "有効"
                            _Form_Opt._DGV_Item.Columns(5).Name = "読み"
                            colColumn_BC.DataPropertyName = "背景色"
                            _Form_Opt._DGV_Item.Columns.Insert(_Form_Opt._DGV_Item.Columns("背景色").Index, colColumn_BC)
                            _Form_Opt._DGV_Item.Columns.Remove("背景色")
                            colColumn_BC.Name = "背景色"
                            colColumn_BC.HeaderText = "背景色"
                            colColumn_BC.DisplayStyleForCurrentCellOnly = True

                            colColumn_FC.DataPropertyName = "文字色"
                            _Form_Opt._DGV_Item.Columns.Insert(_Form_Opt._DGV_Item.Columns("文字色").Index, colColumn_FC)
                            _Form_Opt._DGV_Item.Columns.Remove("文字色")
                            colColumn_FC.Name = "文字色"
                            colColumn_FC.HeaderText = "文字色"
                            colColumn_FC.DisplayStyleForCurrentCellOnly = True
                        End Using
                    Else
                        ' Any other version uses the English table, so the columns and combo
                        ' bindings get the English field names while the headers stay Japanese.
                        Using _da1 As New SQLiteDataAdapter("Select * From ItemMaster", _SqCn)
                            _da1.Fill(_DS1, "ItemWk")
                            _Form_Opt._DGV_Item.DataSource = _DS1.Tables(0)
                            _Form_Opt._DGV_Item.Columns(0).HeaderText = "No."
                            _Form_Opt._DGV_Item.Columns(1).HeaderText = "アイテム名"
                            _Form_Opt._DGV_Item.Columns(2).HeaderText = "背景色"
                            _Form_Opt._DGV_Item.Columns(3).HeaderText = "文字色"
                            _Form_Opt._DGV_Item.Columns(4).HeaderText = "使"
                            _Form_Opt._DGV_Item.Columns(5).HeaderText = "読み"
                            _Form_Opt._DGV_Item.Columns(0).Name = "ItemCd"
                            _Form_Opt._DGV_Item.Columns(1).Name = "ItemName"
                            _Form_Opt._DGV_Item.Columns(2).Name = "ItemColor"
                            _Form_Opt._DGV_Item.Columns(3).Name = "ItemForeColor"
                            _Form_Opt._DGV_Item.Columns(4).Name = "ItemEnable"
                            _Form_Opt._DGV_Item.Columns(5).Name = "ItemKana"
                            colColumn_BC.DataPropertyName = "ItemColor"
                            _Form_Opt._DGV_Item.Columns.Insert(_Form_Opt._DGV_Item.Columns("ItemColor").Index, colColumn_BC)
                            _Form_Opt._DGV_Item.Columns.Remove("ItemColor")
                            colColumn_BC.Name = "ItemColor"
                            colColumn_BC.HeaderText = "背景色"
                            colColumn_BC.DisplayStyleForCurrentCellOnly = True

                            colColumn_FC.DataPropertyName = "ItemForeColor"
                            _Form_Opt._DGV_Item.Columns.Insert(_Form_Opt._DGV_Item.Columns("ItemForeColor").Index, colColumn_FC)
                            _Form_Opt._DGV_Item.Columns.Remove("ItemForeColor")
                            colColumn_FC.Name = "ItemForeColor"
                            colColumn_FC.HeaderText = "文字色"
                            colColumn_FC.DisplayStyleForCurrentCellOnly = True
                        End Using
                    End If
                    _SqCn.Dispose()
                End Using
            End Using


            ' Sorting is turned off because _UpdItem writes grid row i to item number i + 1; a
            ' re-sorted grid would store rows under the wrong numbers.
            For Each _clm As DataGridViewColumn In _Form_Opt._DGV_Item.Columns
                _clm.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            _Form_Opt._DGV_Item.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells '200101追加
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes grid rows 0 to 19 to the database, one UPDATE per row keyed by position, then calls
    ''' _InzItem, _ReadScd and _Graf only if every update succeeded.
    ''' </summary>
    Public Sub _UpdItem()
        Try
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Sub
            Using _SqCn As New SQLiteConnection(_DBStr)
                Using _Sqcm As New SQLiteCommand
                    _SqCn.Open()
                    _Sqcm.Connection = _SqCn

                    ' The row count is fixed at twenty. If the grid has fewer rows, reading a
                    ' missing row throws, and the updates already run stay, since no transaction
                    ' is used.
                    For _i1 As Integer = 0 To 19
                        ' The one command object is reused for every row, so the previous row's
                        ' parameters must be cleared first.
                        _Sqcm.Parameters.Clear()
                        'ItemName,ItemColor,ItemForeColor,ItemEnable,ItemKana 

                        If _DBVer = 7 Then
                            _Sqcm.CommandText = "Update アイテムマスター Set アイテム名 = @_name,背景色 = @_bcol,文字色 = @_fcol,有効 = @_enb,読みがな = @_kana,補助データタイプ = @_type,補助データ説明 = @_text Where アイテムNo = @_cd"
                        ElseIf _DBVer = 6 Then
                            _Sqcm.CommandText = "Update アイテムマスター Set アイテム名 = @_name,背景色 = @_bcol,文字色 = @_fcol,有効 = @_enb,読みがな = @_kana Where アイテムNo = @_cd"
                        Else
                            _Sqcm.CommandText = "Update ItemMaster Set ItemName = @_name,ItemColor =@_bcol,ItemForeColor = @_fcol,ItemEnable = @_enb,ItemKana = @_kana Where ItemCd = @_cd"
                        End If

                        ' Cells are read by position (1 to 7), not by column name, so the same
                        ' code serves all three table layouts. Colours are trimmed; name and
                        ' reading are stored as they come.
                        _Sqcm.Parameters.Add("@_name", DbType.String).Value = _ChgStr(_Form_Opt._DGV_Item.Item(1, _i1).Value)
                        _Sqcm.Parameters.Add("@_bcol", DbType.String).Value = Trim(_ChgStr(_Form_Opt._DGV_Item.Item(2, _i1).Value))
                        _Sqcm.Parameters.Add("@_fcol", DbType.String).Value = Trim(_ChgStr(_Form_Opt._DGV_Item.Item(3, _i1).Value))
                        _Sqcm.Parameters.Add("@_enb", DbType.Boolean).Value = _ChgBool(_Form_Opt._DGV_Item.Item(4, _i1).Value)
                        _Sqcm.Parameters.Add("@_kana", DbType.String).Value = _ChgStr(_Form_Opt._DGV_Item.Item(5, _i1).Value)
                        ' The key comes from the row index, not from column 0: row 0 updates item
                        ' 1, row 19 updates item 20.
                        _Sqcm.Parameters.Add("@_cd", DbType.Int32).Value = _i1 + 1
                        ' These two parameters are added only for version 7, the only command text
                        ' that uses them.
                        If _DBVer = 7 Then
                            _Sqcm.Parameters.Add("@_type", DbType.Int32).Value = _ChgInt(_Form_Opt._DGV_Item.Item(6, _i1).Value)
                            _Sqcm.Parameters.Add("@_text", DbType.String).Value = _ChgStr(_Form_Opt._DGV_Item.Item(7, _i1).Value)
                        End If
                        _Sqcm.ExecuteNonQuery()
                    Next
                    _SqCn.Dispose()
                End Using
            End Using
            _InzItem()
            _ReadScd()
            _Graf()
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
#End Region


#End Region

    ''' <summary>
    ''' Sets icons on toggle buttons _TglB_01 to _TglB_20 from files 01 to 20 in the Icon folder,
    ''' preferring .png over .jpg.
    ''' </summary>
    Public Sub _IcnChk()
        Try
            ' If icons are wanted but neither 01.png nor 01.jpg exists, _RqIcon is switched off
            ' for good. This also skips the loop, so existing button images are left alone.
            If _RqIcon AndAlso Not _
            (File.Exists(_MyPath + "\Icon\01.png") OrElse File.Exists(_MyPath + "\Icon\01.jpg")) Then
                _RqIcon = False
            End If
            If _RqIcon = True Then
                For _i As Integer = 1 To 20
                    _WkSelBtn = _GetCtrlA("_TglB_" + _i.ToString("00"))
                    ' Only the first _VldItemCnt buttons get images; with _VldItemCnt = 5, buttons
                    ' 01 to 05 are set and 06 to 20 cleared. A button with no file of its own
                    ' keeps its current image.
                    If _VldItemCnt >= _i Then
                        If File.Exists(_MyPath + "\Icon\" + _i.ToString("00") + ".png") Then
                            ' Image.FromFile keeps the file open until the image is disposed.
                            _WkSelBtn.BackgroundImage = Image.FromFile(_MyPath + "\Icon\" + _i.ToString("00") + ".png")
                        ElseIf File.Exists(_MyPath + "\Icon\" + _i.ToString("00") + ".jpg") Then
                            _WkSelBtn.BackgroundImage = Image.FromFile(_MyPath + "\Icon\" + _i.ToString("00") + ".jpg")
                        End If
                    Else
                        _WkSelBtn.BackgroundImage = Nothing
                    End If
                Next
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the item number of the first entry in _Item whose name matches, ignoring case, or -1
    ''' when none does.
    ''' </summary>
    Public Function _GetItemNo(_RqItem As String) As Integer
        Try
            ' Exit Function returns the Integer default 0 here, not the -1 given at the end.
            If _DBVer = 0 OrElse _DBStr = "" Then Exit Function
            For Each _WkM2 As _ItemStrct In _Item
                ' A Nothing request or item name throws here; the exception is logged and the
                ' function returns -1.
                If _WkM2._ItemName.ToLower = _RqItem.ToLower Then
                    Return _WkM2._ItemCd
                End If
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Rebuilds the holiday lists and text box. If Holiday.txt exists it is the source; otherwise
    ''' only version 7 reads the database and other versions are left with empty lists.
    ''' </summary>
    Public Sub _Read_Holid()
        Try
            _HolidayList.Clear()
            _HolidayNameList.Clear()
            _Form_Opt._TB_HoliD.Clear()
            If File.Exists(_MyPath + "\Holiday.txt") Then
                ' The file is read as code page 932 (Shift_JIS).
                Using _Svr As IO.StreamReader = New IO.StreamReader(_MyPath + "\Holiday.txt", Encoding.GetEncoding(932))
                    Dim _Str_H1 As String
                    Dim _Str_H2 As String
                    Dim DtMD As String
                    Dim _Dt1 As Integer
                    Do While _Svr.Peek() >= 0
                        _Str_H1 = Trim(_Svr.ReadLine())
                        ' Every trimmed line, blank or not, goes into the text box so it shows the
                        ' file as read.
                        _Form_Opt._TB_HoliD.Text = _Form_Opt._TB_HoliD.Text & _Str_H1 & ControlChars.CrLf
                        If _Str_H1 = "" Then Continue Do
                        ' A non-blank line with no space throws here (IndexOf gives -1), which
                        ' stops the whole read, and the import and move below never run.
                        _Str_H2 = Trim(_Str_H1.Substring(0, _Str_H1.IndexOf(" ")))
                        DtMD = Trim(_Str_H1.Substring(_Str_H1.IndexOf(" ") + 1))
                        ' The date must be exactly ten characters, such as 2021/05/03; 2021/5/3 is
                        ' skipped.
                        If _Str_H2 = "" OrElse Not _Str_H2.Length = 10 Then Continue Do
                        ' Removing the slashes makes an integer: 2021/05/03 becomes 20210503.
                        _Dt1 = CInt(_Str_H2.Replace("/", ""))  '201204
                        ' The lists are parallel, so a date and its name are added together; for a
                        ' repeated date the first name is kept.
                        If _HolidayList.Contains(_Dt1) = False Then
                            _HolidayList.Add(_Dt1)
                            _HolidayNameList.Add(DtMD)
                        End If
                    Loop
                End Using
                ' Drops the CrLf after the last line.
                If _Form_Opt._TB_HoliD.Text.Length > 2 Then _Form_Opt._TB_HoliD.Text = _Form_Opt._TB_HoliD.Text.Substring(0, _Form_Opt._TB_HoliD.Text.Length - 2)
                If _DBVer = 7 Then
                    _Write_HoliD()
                    ' Moving the file means the next call finds no Holiday.txt and reads the
                    ' database. If this move throws, the file stays and its contents are written
                    ' again next time.
                    IO.File.Move(_MyPath + "\Holiday.txt", _MyPath & "\BackUp\Holiday_" & Now.ToString("yyMMdd_HHmmss") & ".txt")   '200429'200522
                End If
            Else
                If _DBVer = 7 Then _Read_HoliD_DB()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every holiday row in date order into both lists, while the text box shows only the
    ''' year in _TB_Holiday_Year, or all years when it is "0".
    ''' </summary>
    Public Sub _Read_HoliD_DB()

        Try
            If _DBVer < 7 OrElse _DBStr = "" Then Exit Sub
            Dim Dt1 As Integer
            Dim _Str_H1 As String
            Dim _wDate As Date
            _HolidayList.Clear()
            _HolidayNameList.Clear()
            _Form_Opt._TB_HoliD.Clear()
            Using _SqCn As New SQLiteConnection(_DBStr)
                Using _Sqcm As New SQLiteCommand
                    _SqCn.Open()
                    _Sqcm.Connection = _SqCn
                    _Sqcm.CommandText = "Select * From 休日マスター Order By 日付"
                    Using dr As SQLiteDataReader = _Sqcm.ExecuteReader
                        Do While dr.Read
                            With dr
                                _wDate = CDate(.Item("日付"))
                                _Str_H1 = _wDate.ToString("yyyy/MM/dd") & " " & _ChgStr(.Item("名称"))
                                ' A year text that is not a number throws on CInt and ends the
                                ' load part way.
                                If Not (_Str_H1 = "" OrElse (Not _Form_Opt._TB_Holiday_Year.Text = "0" AndAlso CInt(_Form_Opt._TB_Holiday_Year.Text) <> _wDate.Year)) Then
                                    _Form_Opt._TB_HoliD.Text = _Form_Opt._TB_HoliD.Text & _Str_H1 & ControlChars.CrLf
                                End If
                                ' The date text is converted implicitly to the same yyyyMMdd
                                ' integer used by the file reader, for example 20210503.
                                Dt1 = _wDate.ToString("yyyyMMdd")
                                ' Unlike the file path, the text box here keeps a trailing CrLf
                                ' after the last line.
                                If Not _HolidayList.Contains(Dt1) Then
                                    _HolidayList.Add(Dt1)
                                    _HolidayNameList.Add(_ChgStr(.Item("名称")))
                                End If
                            End With
                        Loop
                    End Using
                End Using
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the stored holidays for the chosen year (or all of them) with the lines in the text
    ''' box, one insert per line.
    ''' </summary>
    Public Sub _Write_HoliD()
        Try
            ' The delete runs on its own connection and is not undone if an insert later fails.
            If _DBVer < 7 OrElse _DBStr = "" Then Exit Sub
            Using _SqCn As New SQLiteConnection(_DBStr)
                Using _Sqcm As New SQLiteCommand
                    _SqCn.Open()
                    _Sqcm.Connection = _SqCn
                    ' "0" clears the whole table; otherwise only that year's dates are deleted.
                    ' Every line in the text box is then inserted, whatever its year, unless its
                    ' date is already stored.
                    If _Form_Opt._TB_Holiday_Year.Text = "0" Then
                        _Sqcm.CommandText = "Delete From 休日マスター"
                    Else
                        _Sqcm.CommandText = "Delete From 休日マスター Where 日付 >= @_dt1 And 日付 <= @_dt2"
                        ' With year 2021 the range is 2021/01/01 to 2021/12/31. A non-numeric year
                        ' throws here, before anything is deleted.
                        _Sqcm.Parameters.Add("@_dt1", DbType.Date).Value = DateValue(Trim(_Form_Opt._TB_Holiday_Year.Text) + "/01/01")
                        _Sqcm.Parameters.Add("@_dt2", DbType.Date).Value = DateValue(Trim(_Form_Opt._TB_Holiday_Year.Text) + "/12/31")
                    End If
                    _Sqcm.ExecuteNonQuery()
                    _SqCn.Dispose()
                End Using
            End Using
            ' An empty text box still leaves the delete above in effect, so the table or that year
            ' ends up empty.
            If Trim(_Form_Opt._TB_HoliD.Text) = "" Then Exit Sub
            Dim _Dt1 As Date
            Dim _name As String
            Dim a() As String = _Form_Opt._TB_HoliD.Lines
            For _i1 As Integer = 0 To a.Length - 1
                Dim _S1 As String = a(_i1)
                If Trim(_S1) = "" Then Continue For
                If _S1.Length <= 10 OrElse _S1.Substring(0, 10).Contains(" ") Then Continue For
                ' The first 10 characters are the date, and the name starts after one separator
                ' character. A line shorter than 11 characters or whose date part holds a space
                ' is skipped, as the read skips it. An unparsable date throws, and lines already
                ' inserted stay.
                _Dt1 = DateValue(_S1.Substring(0, 10))
                _name = _S1.Substring(11)
                Using _SqCn As New SQLiteConnection(_DBStr)
                    Using _Sqcm As New SQLiteCommand
                        _SqCn.Open()
                        _Sqcm.Connection = _SqCn
                        ' A new connection is opened for each line. The NOT EXISTS guard means
                        ' that when a date appears twice, only its first line is stored.
                        _Sqcm.CommandText = "Insert Into 休日マスター (日付,名称) Select @_dt,@_name Where Not Exists (Select 1 From 休日マスター Where 日付 = @_dt)"
                        _Sqcm.Parameters.Clear()
                        _Sqcm.Parameters.Add("@_dt", DbType.Date).Value = _Dt1
                        _Sqcm.Parameters.Add("@_name", DbType.String).Value = _name
                        _Sqcm.ExecuteNonQuery()
                        _SqCn.Dispose()
                    End Using
                End Using
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
End Module
