' Renders one day's view in two ways. _WkPrtDay draws it onto a printer page from a PrintPage
' event. _PrtFile paints a similar layout into an in-memory bitmap, optionally with a six-week
' month calendar at its right, and writes it as an image file. Both combine the graph bitmap from
' _GrafPrt, a legend of the enabled entries in _Item, the memo from _GetMemo, and up to eight
' photos from the Photos subfolder named after _SelDt. _MakWallPaper runs _PrtFile and then passes
' the same bitmap path to _SetWallpaper, so the file has to be written before that second call.
' Each routine logs its exceptions through _LogOut instead of letting them propagate.
Option Explicit On

Imports System.Drawing
Imports System.Data.SQLite
Imports System.Drawing.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

Partial Module Module1

    '共通変数

    'SPI関連

    Public Sub _WkPrtDay(e As System.Drawing.Printing.PrintPageEventArgs)
        ' Everything is laid out from _PASz. Sizes come from its width when _RB_V on the print
        ' form is checked and from its height otherwise. The same 0.8 graph factor drives the
        ' legend column, the memo and photo positions, so changing it means moving all of them.
        Try
            Dim gr As Graphics = e.Graphics
            Dim _wkBmp1 As Bitmap = Nothing

            ' Called before anything is drawn. Most positions below are offset by _MgnL and _MgnT.
            _SetPrtMgn(e)

            ' Prints the current clock time, not _SelDt, 40 units left of the paper's right edge.
            gr.DrawString(Now.ToString("yy/MM/dd HH:mm:ss"), New Font("MS UI Gothic", 12), _Brsh, _PASz.Width - 40, _MgnT + 5)

            Dim _BMP As Bitmap = _GrafPrt()
            If _Form_Prt._RB_V.Checked Then
                ' The graph is drawn square with side 80% of the chosen paper dimension. For
                ' example, a width of 827 gives CInt(661.6) = 662.
                gr.DrawImage(_BMP, _MgnL, _MgnT + 10, CInt(_PASz.Width * 0.8), CInt(_PASz.Width * 0.8))
            Else
                gr.DrawImage(_BMP, _MgnL, _MgnT + 10, CInt(_PASz.Height * 0.8), CInt(_PASz.Height * 0.8))
            End If

            '項目別
            Dim _Row As Integer
            Dim _WkItem As _ItemStrct

            _WkStr = ""
            ' _Row starts at -1 so the first enabled item lands on row 0. Disabled items take no
            ' row. The loop runs 0 To _ItemCnt inclusive, so _ItemCnt acts as the last index.
            _Row = -1
            For i As Integer = 0 To _ItemCnt
                _WkItem = _Item(i)
                If _WkItem._ItemEnb Then
                    _Row += 1
                    If _Form_Prt._RB_V.Checked Then
                        ' The legend sits right of the graph at 84%/87% of the width. Rows are 7
                        ' units apart from y 35, so _Row 2 puts its swatch at y 49 and its text at
                        ' y 50. These y values are not shifted by _MgnT.
                        Dim _ColRect = New Rectangle(CInt(_PASz.Width * 0.84) + 5, _Row * 7 + 35, 5, 5)
                        gr.FillRectangle(New SolidBrush(Color.FromName(_WkItem._ItemBCol)), _ColRect)
                        gr.DrawString(_WkItem._ItemName, New Font("MS UI Gothic", 9), Brushes.Black, CInt(_PASz.Width * 0.87) + 5, _Row * 7 + 36)
                    Else
                        ' Landscape uses 83%/86% of the height for the swatch and name columns.
                        Dim _ColRect = New Rectangle(CInt(_PASz.Height * 0.83) + 5, _Row * 7 + 35, 5, 5)
                        gr.FillRectangle(New SolidBrush(Color.FromName(_WkItem._ItemBCol)), _ColRect)
                        gr.DrawString(_WkItem._ItemName, New Font("MS UI Gothic", 9), Brushes.Black, CInt(_PASz.Height * 0.86) + 5, _Row * 7 + 36)
                    End If
                End If
            Next

            'メモ
            _WkMemo = Trim(_GetMemo())
            ' The memo is trimmed before this empty test, unlike in _PrtFile.
            If _WkMemo <> "" Then
                _GK = _GetKana(_WkMemo)
                ' When _GetKana returns an array, its first element replaces the memo text.
                ' Nothing keeps the trimmed memo.
                If Not _GK Is Nothing Then _WkMemo = _GK(0)
                If _Form_Prt._RB_V.Checked Then
                    ' The graph spans _MgnT+10 to _MgnT+10+side, so the memo starts 5 units below
                    ' it.
                    gr.DrawString(_WkMemo, New Font("MS UI Gothic", 16), Brushes.Black, _MgnL + 20, _MgnT + 15 + CInt(_PASz.Width * 0.8))
                Else
                    gr.DrawString(_WkMemo, New Font("MS UI Gothic", 16), Brushes.Black, _MgnL + 20, _MgnT + 15 + CInt(_PASz.Height * 0.8))
                End If
            End If

            '写真グリッド
            Dim _FileName, _Path, _WkExt As String

            ' The folder name is the selected date as two-digit year, month and day. Files are
            ' taken in whatever order Directory.GetFiles returns, which the framework does not
            ' promise to be sorted.
            _Path = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
            If Directory.Exists(_Path) Then
                Dim _Files As String() = Directory.GetFiles(_Path)
                If _Files.Length > 0 Then

                    Dim _1Row, _2Row, _2Col As Integer
                    Dim _W, _H, _V, _R, _C As Integer
                    If _Form_Prt._RB_V.Checked Then
                        ' _R is half of 90% of the space below the graph, for two photo lines. _C
                        ' is a quarter of 85% of the width, for four photos per line. With
                        ' 827x1169, the graph is 662, _R = 507*0.9/2 = 228.15, stored as 228, and
                        ' _C = 175.74, stored as 176.
                        _R = (_PASz.Height - CInt(_PASz.Width * 0.8)) * 0.9 / 2
                        _C = _PASz.Width * 0.85 / 4
                    Else
                        _R = (_PASz.Width - CInt(_PASz.Height * 0.8)) * 0.9 / 2
                        _C = _PASz.Height * 0.8 / 4
                    End If
                    ' _W takes the smaller of the two so a photo box fits both across and down. In
                    ' the example that is 176.
                    If _R > _C Then
                        _W = _C
                    Else
                        _W = _R
                    End If

                    ' _2Row is the photo index, 0 to 7, and the Exit For caps the grid at eight.
                    ' Files later skipped by Continue For still use up an index and leave their
                    ' slot empty.
                    _2Row = -1
                    For Each _FileName In _Files
                        _2Row += 1
                        If _2Row = 8 Then Exit For

                        If _Form_Prt._RB_V.Checked Then
                            ' Portrait places four across and two down below the graph. Index 5
                            ' gives _2Col = Int(1.25)+1 = 2 and _1Row = 2. With _W 176, _H =
                            ' CInt(186.56) = 187, plus _MgnL+10.
                            _2Col = Int(_2Row / 4) + 1
                            _1Row = (_2Row Mod 4) + 1

                            _H = CInt((_1Row - 1) * _W * 1.06) + _MgnL + 10
                            _V = CInt((_2Col - 1) * _W * 1.07) + CInt(_PASz.Width * 0.8) + _MgnT + 25
                        Else
                            ' Landscape places two across and four down to the right of the graph,
                            ' with slightly wider spacing factors.
                            _2Col = Int(_2Row / 2) + 1
                            _1Row = (_2Row Mod 2) + 1

                            _H = CInt((_1Row - 1) * _W * 1.08) + CInt(_PASz.Height * 0.8) + _MgnL + 30
                            _V = CInt((_2Col - 1) * _W * 1.09) + _MgnT + 25
                        End If

                        ' The extension comes from the lowercased path. For shortcuts, the
                        ' target's extension is compared as returned, without lowering case.
                        _WkExt = Path.GetExtension(_FileName.ToLower)
                        If _WkExt = ".lnk" Then
                            ' The WSH CreateShortcut call loads the existing .lnk so its
                            ' TargetPath can be read.
                            Dim _WkLink As IWshRuntimeLibrary.IWshShortcut = _Shell.CreateShortcut(_FileName)

                            Dim _WkTarExt As String = Path.GetExtension(_WkLink.TargetPath)
                            ' Shortcuts to unsupported types are skipped. This branch reaches _SPI
                            ' without the _SPIEnb check used for direct files.
                            If _ExtList.Contains(_WkTarExt) OrElse _SPIExtList.Contains(_WkTarExt) Then
                                If _ExtList.Contains(_WkTarExt) Then
                                    ' The decoded image is copied into a fresh Bitmap.
                                    ' Image.FromStream needs its stream open for the image's
                                    ' lifetime, and the copy lets both be disposed and the file
                                    ' released.
                                    Using _WkFs = New FileStream(_WkLink.TargetPath, FileMode.Open, FileAccess.Read)
                                        Using _WkImg = Image.FromStream(_WkFs)
                                            _wkBmp1 = New Bitmap(_WkImg.Width, _WkImg.Height)
                                            Using _WkGr = Graphics.FromImage(_wkBmp1)
                                                _WkGr.DrawImage(_WkImg, 0, 0, _WkImg.Width, _WkImg.Height)
                                            End Using
                                        End Using
                                    End Using
                                ElseIf _SPIExtList.Contains(_WkTarExt) Then
                                    _wkBmp1 = _SPI.GetPicture(_WkLink.TargetPath)
                                End If
                            Else
                                Continue For
                            End If

                        Else
                            If _ExtList.Contains(_WkExt) Then
                                Using _WkFs = New FileStream(_FileName, FileMode.Open, FileAccess.Read)
                                    Using _WkImg = Image.FromStream(_WkFs)
                                        _wkBmp1 = New Bitmap(_WkImg.Width, _WkImg.Height)
                                        Using _WkGr = Graphics.FromImage(_wkBmp1)
                                            _WkGr.DrawImage(_WkImg, 0, 0, _WkImg.Width, _WkImg.Height)
                                        End Using
                                    End Using
                                End Using
                            Else
                                If _SPIEnb AndAlso _SPIExtList.Contains(_WkExt) Then
                                    _wkBmp1 = _SPI.GetPicture(_FileName)
                                Else
                                    Continue For
                                End If
                            End If
                        End If

                        ' Rotation is chosen by "_R" or "_L" anywhere in the full path, folders
                        ' included, and the test is case-sensitive. "_R" wins when both appear.
                        If _FileName.IndexOf("_R") > -1 Then
                            _wkBmp1.RotateFlip(RotateFlipType.Rotate90FlipNone)
                        ElseIf _FileName.IndexOf("_L") > -1 Then
                            _wkBmp1.RotateFlip(RotateFlipType.Rotate270FlipNone)
                        End If

                        Dim t, h As Integer
                        ' The photo is scaled to fit a _W box while keeping its aspect ratio. A
                        ' 3000x4000 photo with _W 176 becomes 132x176. Square images take the Else
                        ' branch and fill the width.
                        If (_wkBmp1.Height / _wkBmp1.Width) > 1 Then
                            t = (_W * _wkBmp1.Width) / _wkBmp1.Height
                            h = _W
                        Else
                            t = _W
                            h = (_W * _wkBmp1.Height) / _wkBmp1.Width
                        End If
                        gr.DrawImage(_wkBmp1, _H, _V, t, h)
                        ' Each bitmap is released right after drawing, so only one decoded photo
                        ' is held at a time.
                        _wkBmp1.Dispose()
                        ' The caption is the file or shortcut name without extension, with ':'
                        ' after two characters, so "0930" becomes "09:30". A name shorter than two
                        ' characters makes Insert throw, and the Catch abandons the rest of the
                        ' page.
                        gr.DrawString(Path.GetFileNameWithoutExtension(_FileName).Insert(2, ":"), New Font("MS UI Gothic", 9), Brushes.Black, _H, _V + h)
                    Next
                End If
            End If

            ' The day always fits on one page.
            e.HasMorePages = False

        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Paints a fixed-size bitmap: graph, mode label, legends, memo and photo grid, plus the month
    ''' calendar when _RqWithCal is set. The bitmap is then saved to _SavFile in the format given by
    ''' its extension.
    ''' </summary>
    Public Sub _PrtFile(_SavFile As String)
        Try

            Dim _Ext As String
            Dim _Link As IWshRuntimeLibrary.IWshShortcut
            Dim _FNam, _Path, _FileName, _wkPicPath As String

            _WkStr = ""

            ' The extension is lowercased now and only tested at the save step after the drawing.
            _Ext = Path.GetExtension(_SavFile).ToLower

            Dim _Tmp As Bitmap
            If _RqWithCal Then
                ' The extra 400 pixels of width hold the calendar, which spans x 820 to 1156.
                _Tmp = New Bitmap(1200, 600)
            Else
                _Tmp = New Bitmap(800, 600)
            End If
            Dim _PrtGr As Graphics = Graphics.FromImage(_Tmp)
            Using _PrtGr
                _PrtGr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                ' The background is filled with the system control colour rather than white.
                _PrtGr.Clear(SystemColors.Control)

                '今日
                Dim _BMP As Bitmap = _GrafPrt()
                ' The graph is fixed at 480x480 from y 10, whatever the bitmap width.
                _PrtGr.DrawImage(_BMP, 0, 10, 480, 480)

                ' Only one mode label is drawn. Chase mode takes priority, then previous-day mix,
                ' then next-day mix.
                If _RqChase Then
                    _PrtGr.DrawString("追尾モード", New Font("MS UI Gothic", 12, FontStyle.Bold), Brushes.DimGray, 30, 16)
                ElseIf _FrcShiftPrv OrElse _ShiftedPrv Then
                    _PrtGr.DrawString("前日Mixモード", New Font("MS UI Gothic", 12, FontStyle.Bold), Brushes.DimGray, 30, 16)
                ElseIf _FrcShiftNxt OrElse _ShiftedNxt Then
                    _PrtGr.DrawString("翌日Mixモード", New Font("MS UI Gothic", 12, FontStyle.Bold), Brushes.DimGray, 30, 16)
                End If

                '項目説明
                Dim r As New Rectangle
                Dim _Row As Integer = -1
                _PrtGr.DrawString("予定種別", New Font("MS UI Gothic", 9), Brushes.DimGray, 480, 26)

                ' The legend is guarded by _ItemCnt > 0, and the loop still includes index
                ' _ItemCnt.
                If _ItemCnt > 0 Then
                    '項目別
                    Dim _WkItem As _ItemStrct
                    For i As Integer = 0 To _ItemCnt
                        _WkItem = _Item(i)
                        If _WkItem._ItemEnb Then
                            _Row += 1
                            ' Legend rows are 16 px apart from y 42. Enabled items
                            ' up to row index 20 (y 362) stay above the "タスク/予定" heading at y 374.
                            r = New Rectangle(465, (_Row * 16) + 42, 9, 9)
                            _PrtGr.DrawRectangle(New Pen(Color.Black), r)
                            _PrtGr.FillRectangle(New SolidBrush(Color.FromName(_WkItem._ItemBCol)), r)
                            _PrtGr.DrawString(_WkItem._ItemName, New Font("MS UI Gothic", 9), Brushes.Black, 480, (_Row * 16) + 40)
                        End If
                    Next
                End If


                'アラーム種別
                _PrtGr.DrawString("タスク/予定", New Font("MS UI Gothic", 9), Brushes.DimGray, 465, 374)

                ' Nine fixed marker entries follow, 16 pixels apart from y 390. The last one (i =
                ' 8) lands at y 518.
                For i As Integer = 0 To 8
                    r = New Rectangle(450, (i * 16) + 390, 9, 9)
                    Select Case i
                        Case 0
                            _PrtGr.FillEllipse(Brushes.Red, r)
                            _PrtGr.DrawString("アラーム", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 1
                            _PrtGr.FillEllipse(Brushes.RoyalBlue, r)
                            _PrtGr.DrawString("MP3", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 2
                            _PrtGr.FillEllipse(Brushes.Black, r)
                            _PrtGr.DrawString("ファイル", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 3
                            _PrtGr.FillEllipse(Brushes.Yellow, r)
                            _PrtGr.DrawString("メッセージ", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 4
                            _PrtGr.FillEllipse(Brushes.White, r)
                            _PrtGr.DrawString("シャットダウン", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 5
                            _PrtGr.FillEllipse(Brushes.Violet, r)
                            _PrtGr.DrawString("再起動", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 6
                            _PrtGr.FillEllipse(Brushes.Tomato, r)
                            _PrtGr.DrawString("－/予告", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 7
                            _PrtGr.FillEllipse(Brushes.Tan, r)
                            _PrtGr.DrawString("スリープ", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                        Case 8
                            _PrtGr.FillEllipse(Brushes.SpringGreen, r)
                            _PrtGr.DrawString("スリープ(復帰)", New Font("MS UI Gothic", 9), Brushes.Black, 465, (i * 16) + 390)
                    End Select
                Next

                'メモ
                _WkMemo = _GetMemo()
                ' The memo is not trimmed or converted through _GetKana here. It wraps inside a
                ' 530x280 box starting at y 495, so lines beyond the 600-pixel bitmap height are
                ' cut off.
                If _WkMemo <> "" Then
                    _PrtGr.DrawString(_WkMemo, New Font("MS UI Gothic", 16), Brushes.Black, New Rectangle(10, 495, 530, 280))
                End If

                '写真グリッド
                _Path = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
                If Directory.Exists(_Path) Then
                    Dim _Files As String() = Directory.GetFiles(_Path)
                    If _Files.Length > 0 Then

                        Dim _1Row, _2Row, _2Col, _W, _H, _V As Integer
                        ' Photo boxes are a fixed 120 pixels, two across from x 550 and four down
                        ' from y 30. Index 3 gives _2Col 2 and _1Row 2, so _H = CInt(129.6)+550 =
                        ' 680 and _V = CInt(130.8)+30 = 161.
                        _W = 120
                        _2Row = -1

                        Dim _wkBmp As Bitmap

                        For Each _FileName In _Files
                            _2Row += 1
                            If _2Row = 8 Then Exit For

                            _2Col = Int(_2Row / 2) + 1
                            _1Row = (_2Row Mod 2) + 1
                            _H = CInt((_1Row - 1) * _W * 1.08) + 550
                            _V = CInt((_2Col - 1) * _W * 1.09) + 30

                            _wkPicPath = Path.GetExtension(_FileName.ToLower)
                            ' The caption is taken from the listed name before any shortcut is
                            ' resolved, so it shows the .lnk name.
                            _FNam = Path.GetFileNameWithoutExtension(_FileName).Insert(2, ":")
                            If _wkPicPath = ".lnk" Then
                                _Link = _Shell.CreateShortcut(_FileName)
                                ' Shortcuts whose target no longer exists are skipped. Otherwise
                                ' _FileName becomes the target, so the format check and the
                                ' rotation suffix both use the target's name.
                                If Not File.Exists(_Link.TargetPath) Then Continue For
                                _FileName = _Link.TargetPath
                                _wkPicPath = Path.GetExtension(_FileName).ToLower
                            End If

                            If _ExtList.Contains(_wkPicPath) Then
                                Using _WkFs = New FileStream(_FileName, FileMode.Open, FileAccess.Read)
                                    Using _WkImg = Image.FromStream(_WkFs)
                                        _wkBmp = New Bitmap(_WkImg.Width, _WkImg.Height)
                                        Using _WkGr = Graphics.FromImage(_wkBmp)
                                            _WkGr.DrawImage(_WkImg, 0, 0, _WkImg.Width, _WkImg.Height)
                                        End Using
                                    End Using
                                End Using
                            Else
                                If _SPIEnb AndAlso _SPIExtList.Contains(_wkPicPath) Then
                                    _wkBmp = _SPI.GetPicture(_FileName)
                                Else
                                    Continue For
                                End If
                            End If

                            ' Rotation depends on a case-insensitive "_r" or "_l" at the end of
                            ' the name without extension, not anywhere in the path as in
                            ' _WkPrtDay.
                            If Path.GetFileNameWithoutExtension(_FileName).ToLower.EndsWith("_r") Then
                                _wkBmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
                            ElseIf Path.GetFileNameWithoutExtension(_FileName).ToLower.EndsWith("_l") Then
                                _wkBmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
                            End If

                            Dim t, h As Integer
                            If (_wkBmp.Height / _wkBmp.Width) > 1 Then
                                t = (_W * _wkBmp.Width) / _wkBmp.Height
                                h = _W
                            Else
                                t = _W
                                h = (_W * _wkBmp.Height) / _wkBmp.Width
                            End If
                            _PrtGr.DrawImage(_wkBmp, _H, _V, t, h)
                            _wkBmp.Dispose()
                            _PrtGr.DrawString(_FNam, New Font("MS UI Gothic", 9), Brushes.Black, _H, _V + h)
                        Next
                    End If
                End If

                'スケジュール縮小
                If _RqWithCal Then
                    'カレンダー印刷用のフォーマット
                    Dim _StrFmt As StringFormat = New StringFormat()
                    _StrFmt.Alignment = StringAlignment.Center
                    Dim _FntS As Font = New Font("MS UI Gothic", 8)
                    Dim _FntL As Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                    Dim _Idx As Integer
                    Dim _wkDt, _wkYm, _wkYM2 As Date
                    Dim _CellS, _CellD As Rectangle
                    Dim _CalStr As String
                    Dim _SX, _SY As Integer

                    ' Six rows of seven cells cover 42 consecutive days starting at the calendar's
                    ' MinDate. Row 2, column 3 gives _Idx 17, _SX 964 and _SY 216, in a 48x88
                    ' cell.
                    For _CalR As Integer = 0 To 5
                        For _CalC As Integer = 0 To 6

                            _Idx = _CalR * 7 + _CalC
                            _wkDt = _Form_Cal._Cal.MinDate.AddDays(_Idx)
                            ' StartYM is formatted with "0000/00", so a six-digit year-month
                            ' integer becomes year/month and "/01" names the month's first day.
                            ' _wkYM2 is that month's last day. Both are the same for every cell.
                            _wkYm = DateValue(_Form_Cal._Cal.StartYM.ToString("0000/00") & "/01")
                            _wkYM2 = _wkYm.AddMonths(1).AddDays(-1)

                            _SX = _CalC * 48 + 820
                            _SY = _CalR * 88 + 40
                            _CellS = New Rectangle(_SX, _SY, 48, 88)
                            _CellD = New Rectangle(_SX, _SY + 1, 48, 11)
                            Dim _CellW As New Rectangle(_SX, _SY + 13, 48, 75)

                            ' Weekday headings are drawn once, above the first row at y 28.
                            ' _SunStr picks a Sunday-first or Monday-first order. The headings are
                            ' fixed by column, so they match only when MinDate falls on the
                            ' matching first weekday.
                            If _CalR = 0 Then
                                If _SunStr Then
                                    If _CalC = 0 Then
                                        _PrtGr.DrawString("日", _FntS, Brushes.Red, _SX + 19, 28)
                                    End If
                                    If _CalC = 1 Then
                                        _PrtGr.DrawString("月", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 2 Then
                                        _PrtGr.DrawString("火", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 3 Then
                                        _PrtGr.DrawString("水", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 4 Then
                                        _PrtGr.DrawString("木", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 5 Then
                                        _PrtGr.DrawString("金", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 6 Then
                                        _PrtGr.DrawString("土", _FntS, Brushes.Blue, _SX + 19, 28)
                                    End If
                                Else
                                    If _CalC = 6 Then
                                        _PrtGr.DrawString("日", _FntS, Brushes.Red, _SX + 19, 28)
                                    End If
                                    If _CalC = 0 Then
                                        _PrtGr.DrawString("月", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 1 Then
                                        _PrtGr.DrawString("火", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 2 Then
                                        _PrtGr.DrawString("水", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 3 Then
                                        _PrtGr.DrawString("木", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 4 Then
                                        _PrtGr.DrawString("金", _FntS, Brushes.Black, _SX + 19, 28)
                                    End If
                                    If _CalC = 5 Then
                                        _PrtGr.DrawString("土", _FntS, Brushes.Blue, _SX + 19, 28)
                                    End If
                                End If
                            End If
                            ' Days outside the displayed month get a dark grey cell. The same
                            ' range test greys their text and plain-weekday numbers.
                            If Not (_wkDt >= _wkYm AndAlso _wkDt <= _wkYM2) Then
                                _PrtGr.FillRectangle(Brushes.DarkGray, _CellS)
                            Else
                                _PrtGr.FillRectangle(Brushes.White, _CellS)
                            End If

                            'セル内文字列
                            _CalStr = _Form_Cal._Cal.GetText(_wkDt)
                            If _CalStr <> "" Then
                                If Not (_wkDt >= _wkYm AndAlso _wkDt <= _wkYM2) Then
                                    _PrtGr.DrawString(_CalStr, _FntS, Brushes.DimGray, _CellW, _StrFmt)
                                Else
                                    _PrtGr.DrawString(_CalStr, _FntS, Brushes.Black, _CellW, _StrFmt)
                                End If
                            End If

                            '日付
                            If _wkDt.DayOfWeek = DayOfWeek.Sunday Then
                                _PrtGr.DrawString(_wkDt.Day.ToString(), _FntL, Brushes.Red, _CellD, _StrFmt)
                            ElseIf _wkDt.DayOfWeek = DayOfWeek.Saturday Then
                                _PrtGr.DrawString(_wkDt.Day.ToString(), _FntL, Brushes.Blue, _CellD, _StrFmt)
                            Else
                                If Not (_wkDt >= _wkYm AndAlso _wkDt <= _wkYM2) Then
                                    _PrtGr.DrawString(_wkDt.Day.ToString(), _FntL, Brushes.DimGray, _CellD, _StrFmt)
                                Else
                                    _PrtGr.DrawString(_wkDt.Day.ToString(), _FntL, Brushes.Black, _CellD, _StrFmt)
                                End If
                            End If
                        Next
                    Next
                    ' The grid lines are drawn after all cells so the cell fills cannot cover
                    ' them. Horizontal lines fall every 88 pixels from 40 to 568 and vertical ones
                    ' every 48 from 820 to 1156.
                    _PrtGr.DrawLine(Pens.Black, 820, 40, 1156, 40)
                    _PrtGr.DrawLine(Pens.Black, 820, 128, 1156, 128)
                    _PrtGr.DrawLine(Pens.Black, 820, 216, 1156, 216)
                    _PrtGr.DrawLine(Pens.Black, 820, 304, 1156, 304)
                    _PrtGr.DrawLine(Pens.Black, 820, 392, 1156, 392)
                    _PrtGr.DrawLine(Pens.Black, 820, 480, 1156, 480)
                    _PrtGr.DrawLine(Pens.Black, 820, 568, 1156, 568)

                    _PrtGr.DrawLine(Pens.Black, 820, 40, 820, 568)
                    _PrtGr.DrawLine(Pens.Black, 868, 40, 868, 568)
                    _PrtGr.DrawLine(Pens.Black, 916, 40, 916, 568)
                    _PrtGr.DrawLine(Pens.Black, 964, 40, 964, 568)
                    _PrtGr.DrawLine(Pens.Black, 1012, 40, 1012, 568)
                    _PrtGr.DrawLine(Pens.Black, 1060, 40, 1060, 568)
                    _PrtGr.DrawLine(Pens.Black, 1108, 40, 1108, 568)
                    _PrtGr.DrawLine(Pens.Black, 1156, 40, 1156, 568)
                End If
            End Using
            ' Only .jpg and .bmp are written. Any other extension saves nothing and raises no
            ' error.
            ' Saved through a FileStream: Bitmap.Save with a path ignores MONO_IOMAP.
            If _Ext = ".jpg" Then
                ' FileMode.Create replaces any existing file at _SavFile.
                Using _Fs As New FileStream(_SavFile, FileMode.Create)
                    _Tmp.Save(_Fs, Imaging.ImageFormat.Jpeg)
                End Using
            ElseIf _Ext = ".bmp" Then
                Using _Fs As New FileStream(_SavFile, FileMode.Create)
                    _Tmp.Save(_Fs, Imaging.ImageFormat.Bmp)
                End Using
            End If
        Catch ex As Exception
            ' An exception anywhere above skips the save. The caller is not told, because the
            ' error is only logged.
            _LogOut(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Produces the wallpaper image and then hands it to _SetWallpaper.
    ''' </summary>
    Public Sub _MakWallPaper()
        Try
            ' _PrtFile logs its own failures and returns normally. _SetWallpaper therefore runs
            ' even when the bitmap was not rewritten, and is given whatever file already exists at
            ' that path.
            _PrtFile(_MyPath & "\Kabegami.bmp")
            ' The values 6 and 0 are passed to _SetWallpaper as they stand.
            _SetWallpaper(_MyPath & "\Kabegami.bmp", 6, 0)
        Catch ex As Exception
            _LogOut(ex)
        Finally
        End Try
    End Sub

End Module
