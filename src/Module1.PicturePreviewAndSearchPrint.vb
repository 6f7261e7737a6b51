Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SQLite
Imports IWshRuntimeLibrary
Imports OzDirTV
Imports OzPB
Imports OzSPI
Imports OzTNLV
Imports OzUD
Imports System.Runtime.CompilerServices
Imports System.Reflection
Imports System.Runtime.InteropServices

Partial Module Module1


    ''' <summary>
    ''' Fills the shared image list for the selected date and shows the image at _SelImgIdx. It is
    ''' shown either in the base form's picture panel or in the floating _Form_Pic, scaled to 300
    ''' pixels on its longer side. With _MakeList False the existing _ImgList and _ImgCnt are
    ''' reused, so only the shown image changes. With _LastImg True a freshly built list opens at
    ''' its last entry instead of the first. Any exception goes to _LogOut instead of being raised.
    ''' </summary>
    Sub _PreView(ByVal _MakeList As Boolean, ByVal _LastImg As Boolean)
        Try
            Dim _PicSz As Integer = 300
            ' Day and all-picture previews do not depend on a schedule row, so only the per-row
            ' preview needs _SelIdx to index a row of _Scd (0 to _ScdCnt - 1); otherwise the
            ' picture is hidden and nothing else runs.
            If Not (_DayPreview OrElse _AllPreview) AndAlso (_SelIdx < 0 OrElse _SelIdx > _ScdCnt - 1) Then
                '選択行が範囲外
                If _Rq2Pain AndAlso _RqPicRPain Then
                    _Form_Base._P_Pic.Visible = False
                Else
                    _Form_Pic.Hide()
                End If
                Exit Sub
            End If

            If _MakeList Then '表示単位の検証
                ' The list is emptied before the folder check, so when the folder is missing, a
                ' later call with _MakeList False finds no images and hides the picture instead of
                ' showing a stale one.
                _ImgList.Clear()
                _ImgCnt = -1

                Dim _PtFlDir As String = _MyPath & "\Photos\" & _SelDt.ToString("yyMMdd")
                If Not System.IO.Directory.Exists(_PtFlDir) Then
                    If _Rq2Pain AndAlso (_RqPicRPain OrElse _DayPreview) Then  '2pでrequest
                        _Form_Base._P_Pic.Visible = False
                    Else
                        _Form_Pic.Hide()
                    End If
                    Exit Sub
                End If
                Dim _WkFl As String
                Dim _WkExt As String
                ' Three filters choose the files: every file for the all-picture preview, names
                ' starting with 9999_ for the day preview, and names starting with the row's
                ' _TimeS1 as four digits (930 gives 0930*) for a single row.
                If _AllPreview Then
                    For Each _FlPt As String In System.IO.Directory.GetFiles(_PtFlDir, "*.*")
                        _WkExt = System.IO.Path.GetExtension(_FlPt).ToLower
                        ' A shortcut is kept only if its target exists and has an extension in
                        ' _ExtList or _SPIExtList; the list stores the .lnk path itself, which the
                        ' display code resolves again later.
                        If _WkExt = ".lnk" Then 'ショートカット
                            Dim _WkLnk As IWshShortcut = CType(_Shell.CreateShortcut(_FlPt), IWshShortcut)
                            If System.IO.File.Exists(_WkLnk.TargetPath) = False Then Continue For
                            _WkFl = _WkLnk.TargetPath
                            _WkExt = System.IO.Path.GetExtension(_WkFl).ToLower
                            If _ExtList.Contains(_WkExt) OrElse _SPIExtList.Contains(_WkExt) Then
                                _ImgList.Add(_FlPt)
                            End If
                        Else
                            If _ExtList.Contains(_WkExt) OrElse _SPIExtList.Contains(_WkExt) Then
                                _ImgList.Add(_FlPt)
                            End If
                        End If

                    Next
                ElseIf _DayPreview Then
                    For Each _FlPt As String In System.IO.Directory.GetFiles(_PtFlDir, "9999_*.*")
                        _WkExt = System.IO.Path.GetExtension(_FlPt).ToLower
                        If _WkExt = ".lnk" Then 'ショートカット
                            Dim _WkLnk As IWshShortcut = CType(_Shell.CreateShortcut(_FlPt), IWshShortcut)
                            If System.IO.File.Exists(_WkLnk.TargetPath) = False Then Continue For
                            _WkFl = _WkLnk.TargetPath
                            _WkExt = System.IO.Path.GetExtension(_WkFl).ToLower
                            If _ExtList.Contains(_WkExt) OrElse _SPIExtList.Contains(_WkExt) Then
                                _ImgList.Add(_FlPt)
                            End If
                        Else
                            If _ExtList.Contains(_WkExt) OrElse _SPIExtList.Contains(_WkExt) Then
                                _ImgList.Add(_FlPt)
                            End If
                        End If
                    Next
                Else
                    For Each _FlPt As String In System.IO.Directory.GetFiles(_PtFlDir, _Scd(_SelIdx)._TimeS1.ToString("0000") & "*.*")
                        _WkExt = System.IO.Path.GetExtension(_FlPt).ToLower
                        If _WkExt = ".lnk" Then 'ショートカット
                            Dim _WkLnk As IWshShortcut = CType(_Shell.CreateShortcut(_FlPt), IWshShortcut)
                            If System.IO.File.Exists(_WkLnk.TargetPath) = False Then Continue For
                            _WkFl = _WkLnk.TargetPath
                            _WkExt = System.IO.Path.GetExtension(_WkFl).ToLower
                            If _ExtList.Contains(_WkExt) OrElse _SPIExtList.Contains(_WkExt) Then
                                _ImgList.Add(_FlPt)
                            End If
                        Else
                            If _ExtList.Contains(_WkExt) OrElse _SPIExtList.Contains(_WkExt) Then
                                _ImgList.Add(_FlPt)
                            End If
                        End If
                    Next
                End If
                ' In name order, as Windows lists a folder (Mono lists it unsorted).
                _ImgList.Sort()
                _ImgCnt = _ImgList.Count
                _SelImgIdx = 0
                ' An empty list would make this -1, but the count check below exits before the
                ' index is used.
                If _LastImg Then _SelImgIdx = _ImgCnt - 1
            End If
            If _ImgCnt < 1 Then '表示するファイルがない 
                If _RqPicRPain OrElse _DayPreview OrElse _AllPreview Then
                    _Form_Base._P_Pic.Visible = False
                Else
                    _Form_Pic.Hide()
                End If
                Exit Sub
            End If

            _Form_Base._Sts.Text = " " & _ImgCnt.ToString & "個の画像があります"

            ' The navigation buttons on both forms follow the position: with three images, index 0
            ' shows only Next, index 2 only Previous and index 1 both; a single image hides all
            ' four.
            If _ImgCnt = 1 Then
                _Form_Pic._B_Nxt.Visible = False
                _Form_Pic._B_Prv.Visible = False
                _Form_Base._B_Nxt_Pic.Visible = False
                _Form_Base._B_Prv_Pic.Visible = False
            Else
                If _SelImgIdx = 0 Then
                    _Form_Pic._B_Nxt.Visible = True
                    _Form_Pic._B_Prv.Visible = False
                    _Form_Base._B_Nxt_Pic.Visible = True
                    _Form_Base._B_Prv_Pic.Visible = False
                Else
                    If _SelImgIdx = _ImgCnt - 1 Then
                        _Form_Pic._B_Nxt.Visible = False
                        _Form_Pic._B_Prv.Visible = True
                        _Form_Base._B_Nxt_Pic.Visible = False
                        _Form_Base._B_Prv_Pic.Visible = True
                    Else
                        _Form_Pic._B_Nxt.Visible = True
                        _Form_Pic._B_Prv.Visible = True
                        _Form_Base._B_Nxt_Pic.Visible = True
                        _Form_Base._B_Prv_Pic.Visible = True
                    End If
                End If
            End If


            _SelImg = _ImgList.Item(_SelImgIdx)
            Dim _WkExt2 As String = System.IO.Path.GetExtension(_SelImg.ToLower)

            ' In panel mode, if a graph or option single-pane view is active outside two-pane
            ' mode, the display is first switched to the calendar overlay and the title shows the
            ' month and day.
            If _RqPicRPain OrElse _DayPreview OrElse _AllPreview Then '2pでrequest
                If (_RqGraf1P OrElse _RqOpt1P) AndAlso Not _Rq2Pain Then
                    _OvrMode = 1
                    _RqGraf1P = False
                    _RqCal1P = True
                    _ChgDspMode()
                    _Form_Base.Text = _VerStr & " < " & _SelDt.ToString("MM月dd日") & " > 画像プレビュー"
                End If
                ' The picture box receives the path as stored, which may be a .lnk file; the
                ' caption is the file name without its extension.
                _Form_Base._PB_Pic.OzImageFile = _SelImg
                _Form_Base._PB_Pic.OzCommentText = System.IO.Path.GetFileNameWithoutExtension(_SelImg)
                _Form_Base._P_Pic.Visible = True
                _Form_Base._P_Pic.BringToFront()
            Else

                Dim _1P As Boolean
                Dim _2P As Boolean

                ' The whole path is searched: _R turns the image 90 degrees clockwise and _L turns
                ' it 270 degrees; _R is tested first, so a path with both turns by 90.
                If _SelImg.Contains("_R") Then
                    _2P = True
                ElseIf _SelImg.Contains("_L") Then
                    _1P = True
                End If
                Dim _LdImg As String = _SelImg
                ' Rotation was decided from the shortcut's own path, while the image and its
                ' decoder choice come from the target.
                If _WkExt2 = ".lnk" Then 'ショートカット
                    _LdImg = CType(_Shell.CreateShortcut(_SelImg), IWshShortcut).TargetPath
                    _WkExt2 = System.IO.Path.GetExtension(_LdImg).ToLower
                End If
                Dim _BMP2 As Bitmap
                If _ExtList.Contains(_WkExt2) Then
                    ' Drawing the decoded image into a new Bitmap lets the stream and the source
                    ' image be disposed at once, so the file is not held open while the copy is
                    ' displayed.
                    Using _FS As New System.IO.FileStream(_LdImg, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        Using _Img As System.Drawing.Image = System.Drawing.Image.FromStream(_FS)
                            _BMP2 = New Bitmap(_Img.Width, _Img.Height)
                            Using G As Graphics = Graphics.FromImage(_BMP2)
                                G.DrawImage(_Img, 0, 0, _Img.Width, _Img.Height)
                            End Using
                        End Using
                    End Using
                Else
                    ' Formats outside _ExtList need the plugin decoder; if it is disabled or the
                    ' extension is unknown, the form is left as it was.
                    If _SPIEnb AndAlso _SPIExtList.Contains(_WkExt2) Then
                        _BMP2 = _SPI.GetPicture(_LdImg)
                    Else
                        Exit Sub
                    End If
                End If

                If _2P Then
                    _BMP2.RotateFlip(RotateFlipType.Rotate90FlipNone)
                ElseIf _1P Then
                    _BMP2.RotateFlip(RotateFlipType.Rotate270FlipNone)
                End If

                Dim _wid As Integer
                Dim _hgt As Integer
                ' The longer side becomes _PicSz: 4000x3000 gives a ratio of 1.33 and so 300x225,
                ' 3000x4000 gives 225x300, and a square image takes the second branch and becomes
                ' 300x300. The size is measured after rotation, so turned pictures are scaled on
                ' their new shape.
                If _BMP2.Width / _BMP2.Height > 1 Then
                    _wid = _PicSz
                    _hgt = CInt(_PicSz / _BMP2.Width * _BMP2.Height)
                Else
                    _wid = CInt(_PicSz / _BMP2.Height * _BMP2.Width)
                    _hgt = _PicSz
                End If
                ' The previous scaled bitmap is still assigned to _Form_Pic._PB, so it is disposed
                ' only here, just before its replacement is assigned.
                If _BMP3 IsNot Nothing Then _BMP3.Dispose()
                _BMP3 = New Bitmap(_wid, _hgt)
                Using G As Graphics = Graphics.FromImage(_BMP3)
                    G.DrawImage(_BMP2, 0, 0, _BMP3.Width, _BMP3.Height)
                End Using
                _BMP2.Dispose()

                _Form_Pic.Width = _wid
                _Form_Pic.Height = _hgt
                ' Mono leaves anchored buttons that were hidden during a resize off the form; they go with the close button.
                _Form_Pic._B_Nxt.Top = _Form_Pic._B_Close.Top
                _Form_Pic._B_Prv.Top = _Form_Pic._B_Close.Top
                ' Places the form just right of the row's rectangle with its bottom 40 pixels
                ' below the rectangle's top, turning the row's form-relative coordinates into
                ' screen ones by adding the base form's location.
                _Form_Pic.Location = New Point(_Scd(_SelIdx)._Rct.X + _Scd(_SelIdx)._Rct.Width + _Form_Base.Location.X, _Scd(_SelIdx)._Rct.Y - _hgt + _Form_Base.Location.Y + 40) '右下表示
                _Form_Pic._PB.OzSrcBitmap = _BMP3
                _Form_Pic.Show()
                _Form_Pic._PB.Invalidate()
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Walks 42 consecutive days from the calendar's MinDate. For each day whose right mark is 印,
    ''' it makes that day the selected date, reloads it through _DtChg, rebuilds the print preview
    ''' and sends a separate print job. The original date is then restored and reloaded.
    ''' </summary>
    Sub _PrtSel()
        Try
            Dim _Svdt As Date = _SelDt
            Dim _WkDt As Date
            For _Ix As Integer = 0 To 41
                _WkDt = DateAdd(DateInterval.Day, _Ix, _Form_Cal._Cal.MinDate)
                If _Form_Cal._Cal.GetRightMarked(_WkDt) = "印" Then
                    _Form_Base._Sts.Text = _WkDt.ToString("yyyy/MM/dd") & "分の印刷開始"
                    _SelDt = _WkDt
                    _DtChg()
                    _Form_Prt._PrtPrvw()
                    _Form_Prt._PrtSub()
                    _PD.Print()

                End If
            Next
            _SelDt = _Svdt : _DtChg()
            _Form_Base._Sts.Text = "印刷終了"
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the page Graphics in millimetres and derives the paper, printable-area and margin
    ''' values shared with page painters such as _WkPrtSearch. PaperSize and hard margins are in
    ''' hundredths of an inch, so multiplying by 0.254 gives millimetres.
    ''' </summary>
    Sub _SetPrtMgn(ByVal e As Drawing.Printing.PrintPageEventArgs)
        Try
            Dim G As Graphics = e.Graphics

            G = e.Graphics

            _Brsh = Brushes.Black
            G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            G.PageUnit = GraphicsUnit.Millimeter

            Dim _WidLT As Integer '紙左上～印刷可能原点の幅
            Dim _VH As Integer

            Dim _wdtm As Integer
            Dim _hitm As Integer
            Dim _PgSz As System.Drawing.Printing.PaperSize

            _PgSz = CType(_Form_Prt._CbB_Ppr.SelectedItem, System.Drawing.Printing.PaperSize)
            ' Portrait (_RB_V) keeps the paper's width and height; otherwise they are swapped, so
            ' A4 at 827x1169 hundredths gives 210x297 mm, or 297x210 in landscape.
            If _Form_Prt._RB_V.Checked Then
                _PpSz.Width = CInt(_PgSz.Width * 0.254)
                _PpSz.Height = CInt(_PgSz.Height * 0.254)
            Else
                _PpSz.Width = CInt(_PgSz.Height * 0.254)
                _PpSz.Height = CInt(_PgSz.Width * 0.254)
            End If
            ' gdi32's GetDeviceCaps has no counterpart under Mono, whose HDC is a libgdiplus
            ' graphics. The printer's physical offsets are its hard margins (1/100 inch), and the
            ' printable area is the paper less them (all of it for the CUPS-PDF printer).
            _WidLT = CInt(e.PageSettings.HardMarginX * 0.254)
            _VH = CInt(e.PageSettings.HardMarginY * 0.254)
            ' The printable size assumes equal hard margins on opposite sides: 210 mm paper with a
            ' 4 mm hard margin gives _WidMM 202. _wdtm and _hitm then work out to the right and
            ' bottom hard margins.
            _WidMM = _PpSz.Width - _WidLT * 2
            _HeiMM = _PpSz.Height - _VH * 2

            _wdtm = _PpSz.Width - _WidLT - _WidMM
            _hitm = _PpSz.Height - _VH - _HeiMM

            ' Drawing coordinates start at the printable-area corner, so each margin typed in the
            ' print form is reduced by the hard margin on its side and clamped at 0; a 10 mm top
            ' margin with a 4 mm hard margin gives _MgnT 6.
            _MgnR = CInt(_Form_Prt._TB_R_Itemgn.Text) - _wdtm
            _MgnL = CInt(_Form_Prt._TB_LftMgn.Text) - _WidLT
            _MgnT = CInt(_Form_Prt._TB_TopMgn.Text) - _VH
            _MgnB = CInt(_Form_Prt._TB_BtmMgn.Text) - _hitm
            If _MgnR < 0 Then _MgnR = 0
            If _MgnL < 0 Then _MgnL = 0
            If _MgnT < 0 Then _MgnT = 0
            If _MgnB < 0 Then _MgnB = 0

            ' The drawing area is kept one millimetre inside the printable size.
            _PASz.Width = _WidMM - 1
            _PASz.Height = _HeiMM - 1

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prints one page of the search form's list view and is called once per page. It relies on
    ''' _CurPag, _CurLin and _TtlTime keeping their values between pages, so they must hold 0, the
    ''' first row and 0 before a job's first page. Rows are drawn 7 mm apart, starting 27 mm down.
    ''' </summary>
    Sub _WkPrtSearch(ByVal e As Drawing.Printing.PrintPageEventArgs)
        Dim _Fnt As New Font("MS UI Gothic", 12)
        Try
            Dim _CarryOvr As Boolean '翌ページへの繰り越し
            Dim G As Graphics = e.Graphics
            Dim _L As Integer
            Dim _WkTime As Integer
            Dim _WkSpnHHc As Double
            Dim _WkSpnHHi As Double
            Dim _WkSpnMMi As Double

            ' _SetPrtMgn must run first: it switches the page unit to millimetres, so every
            ' coordinate below is in mm, and it sets _Brsh, _MgnT, _PASz and _HeiMM used here.
            _SetPrtMgn(e)
            _WkStr = ""
            _L = 27

            _CurPag += 1
            ' The timestamp and page number go 45 mm in from the printable width and 5 mm below
            ' the top margin; the criteria line follows 12 mm below the margin.
            G.DrawString(Now.ToString("yy/MM/dd HH:mm:ss") & " " & _CurPag.ToString & "頁",
                         New Font("MS UI Gothic", 12), _Brsh, (_PASz.Width - 45), _MgnT + 5)
            If _Form_Srch._T_SchWd.Text <> "" Then _WkStr = "検索語句[" & _Form_Srch._T_SchWd.Text & "] "
            ' IntDate is formatted with 0000/00/00, so an eight-digit yyyyMMdd integer prints as
            ' yyyy/MM/dd.
            If _Form_Srch._CkB_Bit.Checked Then _WkStr &= "期間[" & _Form_Srch._UD_Start.IntDate.ToString("0000/00/00") & "～" & _Form_Srch._UD_End.IntDate.ToString("0000/00/00") & "] "
            If _Form_Srch._CkB_Item.Checked Then _WkStr &= "アイテム[" & _Form_Srch._CbB_Item.SelectedItem.ToString & "]"

            G.DrawString(_WkStr, New Font("MS UI Gothic", 12), _Brsh, 10, _MgnT + 12)
            _CarryOvr = True
            ' Starts from the row where the previous page stopped. Columns in mm: first subitem at
            ' 10, start at 45, ～ at 60, end at 70, duration at 85 and fourth subitem at 110.
            For _Ix As Integer = _CurLin To _Form_Srch._LV.Items.Count - 1
                _CurLin = _Ix
                G.DrawString(_Form_Srch._LV.Items(_Ix).SubItems(0).Text, _Fnt, _Brsh, 10, _L)
                If _Form_Srch._LV.Items(_Ix).SubItems(1).Text <> "" Then
                    G.DrawString(_Form_Srch._LV.Items(_Ix).SubItems(1).Text, _Fnt, _Brsh, 45, _L)
                    G.DrawString("～", _Fnt, _Brsh, 60, _L)
                    G.DrawString(_Form_Srch._LV.Items(_Ix).SubItems(2).Text, _Fnt, _Brsh, 70, _L)
                    ' _BitTime's result is treated as minutes and added to the running total, so
                    ' 135 prints as 2時間15分. Rows without a start time print no duration and add
                    ' nothing.
                    _WkTime = _BitTime(_Form_Srch._LV.Items(_Ix).SubItems(1).Text, _Form_Srch._LV.Items(_Ix).SubItems(2).Text)
                    _TtlTime += _WkTime
                    _WkSpnHHc = Int(_WkTime / 60)
                    _WkSpnMMi = _WkTime Mod 60
                    _WkStr = _WkSpnHHc.ToString & "時間" & _WkSpnMMi.ToString("00") & "分"
                    G.DrawString(_WkStr, _Fnt, _Brsh, 85, _L)
                End If
                G.DrawString(_Form_Srch._LV.Items(_Ix).SubItems(3).Text, _Fnt, _Brsh, 110, _L)

                _L += 7
                ' When the next line would fall within 10 mm of the printable height, the page
                ' ends. The row just drawn is finished, so the next page begins at _CurLin + 1. If
                ' that was the last row, the next page prints only the header and the summary.
                If _L >= _HeiMM - 10 Then
                    e.HasMorePages = True
                    _CarryOvr = False
                    _CurLin += 1 ' 次開始行
                    Exit For
                End If

            Next

            ' This is true only when the loop ran out of rows, so the summary appears once, on the
            ' last page. A total of a day or more also shows days: 1500 minutes gives 1日01時間00分
            ' (25時間00分), 90 gives 1時間30分(01時間30分) and 45 gives 45分.
            If _CarryOvr Then
                e.HasMorePages = False
                If _TtlTime >= 1440 Then
                    _WkSpnHHi = Int(_TtlTime / 1440)
                    _WkSpnHHc = Int((_TtlTime Mod 1440) / 60)
                    _WkSpnMMi = _TtlTime Mod 60
                    _WkStr = _Form_Srch._LV.Items.Count.ToString & "件 " & _WkSpnHHi.ToString & "日" & _WkSpnHHc.ToString("00") & "時間" & _WkSpnMMi.ToString("00") & "分 (" & Int(_TtlTime / 60).ToString("00") & "時間" & (_TtlTime Mod 60).ToString("00") & "分)"
                ElseIf _TtlTime >= 60 Then
                    _WkSpnHHi = Int(_TtlTime / 60)
                    _WkSpnMMi = _TtlTime Mod 60
                    _WkStr = _Form_Srch._LV.Items.Count.ToString & "件 " & _WkSpnHHi.ToString & "時間" & _WkSpnMMi.ToString("00") & "分(" & Int(_TtlTime / 60).ToString("00") & "時間" & (_TtlTime Mod 60).ToString("00") & "分)"
                Else
                    _WkStr = _Form_Srch._LV.Items.Count.ToString & "件 " & (_TtlTime Mod 60).ToString & "分"
                End If
                G.DrawString(_WkStr, New Font("MS UI Gothic", 12), _Brsh, 75, _L)
            End If
        Catch ex As Exception
            _LogOut(ex)
        Finally
            _Fnt.Dispose()
        End Try

    End Sub

End Module
