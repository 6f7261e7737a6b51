' Renders a clock dial for the schedule in two layers on the form's picture box. _Graf rebuilds
' the background: face, schedule pies and hatching, action and task markers, hour ticks and
' labels, reference and time hands, central disc and comment text. It then installs that bitmap as
' BackgroundImage and, when requested, builds a wallpaper. _Graf2 draws only the cyan start/end
' guides for a block being added, resized or moved, on a transparent bitmap set as the box's
' Image, so the guides can change without touching the dial underneath. Both share the geometry
' fields _Gx, _GY (top-left of the face square) and _R (face radius), and both replace and dispose
' the _BMP field; within _Graf, draw order decides what covers what.
Partial Module Module1

    '----     NOT  CONDITIONAL    ----


    Sub _Graf()
        Try
            ' Nothing is drawn while the window is minimized; the previous dial stays installed.
            If _Form_Graf.WindowState = FormWindowState.Minimized Then Exit Sub

            Dim _Style = Drawing2D.HatchStyle.Percent10
            Dim TmrgPath As New Drawing2D.GraphicsPath
            ' Used to find the selected schedule by its _DtTm1 in the loop below; with no valid
            ' selection it stays _NullDate and normally no block gets hatched.
            Dim _SelDtTm1 = _NullDate
            If _Scd Is Nothing = False AndAlso _SelIdx >= 0 AndAlso _SelIdx < _Scd.Count Then
                _SelDtTm1 = _Scd(_SelIdx)._DtTm1
            End If
            Dim D1, D2 As Date
            ' Chase mode shows a 12-hour window: D1 is _ChaseSplit hours before now and D2 the
            ' remaining hours after, e.g. split 3 at 14:00 gives 11:00 to 23:00.
            If _RqChase Then
                D1 = Now.AddHours(_ChaseSplit * -1)
                D2 = Now.AddHours(12 - _ChaseSplit)
            End If
            ' Current time as an HHMM integer, e.g. 14:05 gives 1405, the same form as the block
            ' bounds compared below.
            Dim _TimeNow As Integer = (Now.Hour * 100) + Now.Minute
            Dim St As Single
            Dim Ed As Single
            Dim _Dg, _Dg2 As Single
            ' Kept so the previous background is disposed only after the new one has been
            ' installed.
            Dim _OldBMP2 = _Form_Graf._PB.BackgroundImage
            _BMP2 = New Bitmap(_Form_Graf._PB.Width, _Form_Graf._PB.Height)
            Using _PenR As New Pen(Color.Red, 4),
                _Pen As New Pen(Color.Black, 2),
                _Pen2 As New Pen(Color.Yellow, 4),
                _Pen3 As New Pen(Color.Yellow, 6),
                _PenD As New Pen(Color.Red, 6),
                _SF As New StringFormat,
                _Pen4 As New Pen(Color.Cyan, 4)

                Using _Graph As Graphics = Graphics.FromImage(_BMP2)
                    _PenD.DashStyle = Drawing2D.DashStyle.Dot

                    _Graph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    _Graph.Clear(SystemColors.Control)
                    ' _BackBMP is drawn unscaled at 0,0 in place of the plain white face.
                    If _UseBackImg Then
                        _Graph.DrawImage(_BackBMP, 0, 0)
                    Else
                        _Graph.FillEllipse(Brushes.White, _Gx, _GY, _R * 2, _R * 2)
                    End If
                    _Graph.DrawEllipse(_Pen, _Gx, _GY, _R * 2, _R * 2)

                    '設定
                    Dim _Rtn() As Integer
                    Dim _fStart As Integer
                    Dim _fEnd As Integer
                    Dim _2D() As Single
                    Dim _fC As Single
                    Dim _fD As Single

                    Ed = 0
                    St = 0
                    _fC = 0
                    _fD = 0
                    ' First pass paints every block's pie so that the icon and comment passes
                    ' later sit on top of all fills.
                    If _ScdCnt > 0 Then '帯分
                        For _Ix = 0 To _ScdCnt - 1
                            ' _BlockTimeMod gives the block's start and end for this dial, or
                            ' Nothing to leave the block out; they are handled as HHMM values
                            ' against _TimeNow below.
                            _Rtn = _BlockTimeMod(_Scd(_Ix))
                            If _Rtn Is Nothing = False Then
                                _fStart = _Rtn(0)
                                _fEnd = _Rtn(1)
                                ' _DrawPie paints the block and returns its angles: index 0 is the
                                ' start angle and index 2 the sweep, reused for the hatch and the
                                ' current-block outline.
                                _2D = _DrawPie(_fStart, _fEnd, _Scd(_Ix)._Item, _Graph)
                                If _2D Is Nothing = False Then
                                    _Dg = _2D(0)
                                    _Dg2 = _2D(2)
                                End If
                                '../Ctrl中
                                If _Scd(_Ix)._DtTm1 = _SelDtTm1 Then
                                    Using hatch As New Drawing2D.HatchBrush(_Style, Color.Black, Color.Transparent)
                                        _Graph.FillPie(hatch, _Gx, _GY, _R * 2, _R * 2, _Dg, _Dg2)
                                    End Using
                                End If
                                '開始予約
                                If _Scd(_Ix)._BgnScd > 0 AndAlso _Scd(_Ix)._TimeS1 = _fStart Then
                                    _DrawAct(_fStart, _Scd(_Ix)._BgnScd, 1, _Graph)
                                End If
                                '終了予約
                                If _Scd(_Ix)._EndScd > 0 AndAlso _Scd(_Ix)._TimeS2 = _fEnd Then
                                    _DrawAct(_fEnd, _Scd(_Ix)._EndScd, 2, _Graph)
                                End If
                                Dim A, B, T As Integer
                                A = _fStart : B = _fEnd : T = _TimeNow
                                ' A block that crosses midnight has its end, and if needed the
                                ' current time, moved into the next day. E.g. A=2200, B=200 gives
                                ' B=2600; at 01:30 T=130 becomes 2530, inside 2200..2600, so the
                                ' block is current. At 12:00 T=1200 only stays below A and the
                                ' block is skipped.
                                If A > B Then
                                    B += 2400
                                    If T < A Then T += 2400
                                End If
                                If A > T OrElse B < T Then Continue For
                                ' Keeps the angles of the block that contains now; with
                                ' overlapping blocks the last one wins. St then holds that block's
                                ' sweep, tested after the loop.
                                Ed = _Dg
                                St = _Dg2
                            End If
                        Next _Ix
                        ' Separate pass so every icon lies above every pie, not under a later
                        ' block's fill.
                        For _Ix = 0 To _ScdCnt - 1  'アイコン
                            _Rtn = _BlockTimeMod(_Scd(_Ix))
                            If _Rtn Is Nothing = False Then

                                _fStart = _Rtn(0)
                                _fEnd = _Rtn(1)
                                _DrawIcon(_fStart, _fEnd, _Scd(_Ix)._Item, _Graph)
                            End If
                        Next
                        ' The red outline of the current block is shown only on today's dial, and
                        ' only when a current block with a positive sweep was found.
                        If _SelDt = Today AndAlso St > 0 Then
                            _Graph.DrawPie(_PenR, _Gx, _GY, _R * 2, _R * 2, Ed, St)
                        End If

                    End If

                    ' A task is drawn only when enabled and when _DtChk passes for today. In chase
                    ' mode it is left off when its _ST is at or beyond either window bound, both
                    ' sides compared after integer division by 100; the empty If branch is that
                    ' skip.
                    If _TaskList Is Nothing = False AndAlso _TaskList.Count > 0 Then
                        For KTk = 0 To _TaskList.Count - 1
                            _WkTaskStrct = _TaskList(KTk)
                            If _WkTaskStrct._Enable = False Then Continue For
                            If _DtChk(Today, _WkTaskStrct) = False Then Continue For
                            If _RqChase AndAlso (_WkTaskStrct._ST <= _Dt2IntTimeL(D1) \ 100 OrElse _WkTaskStrct._ST >= _Dt2IntTimeL(D2) \ 100) Then
                            Else
                                _DrawTask(_WkTaskStrct._ST \ 100,
                                          _WkTaskStrct._Act,
                                          _Graph)
                            End If
                        Next
                    End If

                    ' 12-tick layout: ticks every 30 degrees starting at the 1 o'clock position
                    ' (-90 + 30 = -60 degrees, as GDI+ measures 0 degrees to the right and
                    ' clockwise). Each label is the 24-hour hour that position reaches inside the
                    ' window.
                    If _RqChase Then
                        For Ix = 1 To 12    '数字の設定
                            _Dg2 = -90 + (30 * Ix)
                            ' Each tick runs from 5 px outside to 5 px inside the rim; dividing
                            ' degrees by 180/PI converts them to radians.
                            Dim x1 As Integer = _Gx + _R + CInt(Math.Cos(_Dg2 / (180 / Math.PI)) * (_R + 5))
                            Dim y1 As Integer = _GY + _R + CInt(Math.Sin(_Dg2 / (180 / Math.PI)) * (_R + 5))
                            Dim x2 As Integer = _Gx + _R + CInt(Math.Cos(_Dg2 / (180 / Math.PI)) * (_R - 5))
                            Dim y2 As Integer = _GY + _R + CInt(Math.Sin(_Dg2 / (180 / Math.PI)) * (_R - 5))
                            _Graph.DrawLine(_Pen, x1, y1, x2, y2)
                            Dim _Str As String
                            ' With a morning D1, positions after D1's hour keep their number, 12
                            ' shows "12" and the rest become afternoon hours: D1.Hour=9 gives 10,
                            ' 11, 12, then 13 to 21 for positions 1 to 9. With an afternoon D1,
                            ' e.g. 15, positions 4 to 11 show 16 to 23, 12 shows 0 and 1 to 3 stay
                            ' as they are.
                            If D1.Hour < 12 Then
                                If Ix = 12 Then
                                    _Str = "12"
                                ElseIf Ix > D1.Hour Mod 12 Then
                                    _Str = Ix.ToString
                                Else
                                    _Str = (Ix + 12).ToString
                                End If
                            Else
                                If Ix = 12 Then
                                    _Str = "0"
                                ElseIf Ix > D1.Hour Mod 12 Then
                                    _Str = (Ix + 12).ToString
                                Else
                                    _Str = Ix.ToString
                                End If
                            End If
                            Using _Fnt As New Font("MS UI Gothic", 12, FontStyle.Bold)
                                ' The label centre sits 15 px outside the rim; half the measured
                                ' size is subtracted so the text is centred on that point rather
                                ' than hanging from its top-left corner.
                                Dim _ms = _Graph.MeasureString(_Str, _Fnt, 50, _SF)
                                x1 = _Gx + _R + CInt(Math.Cos(_Dg2 / (180 / Math.PI)) * (_R + 15)) - CInt(_ms.Width / 2)
                                y1 = _GY + _R + CInt(Math.Sin(_Dg2 / (180 / Math.PI)) * (_R + 15)) - CInt(_ms.Height / 2)
                                _Graph.DrawString(_Str, _Fnt, Brushes.Blue, x1, y1)
                            End Using
                        Next Ix
                    Else
                        ' 24-hour layout: one tick every 15 degrees with 0 at the top, 6 at the
                        ' right, 12 at the bottom and 18 at the left.
                        For Ix = 0 To 23    '数字の設定
                            _Dg2 = -90 + (15 * Ix)
                            Dim x1 As Integer = _Gx + _R + CInt(Math.Cos(_Dg2 / (180 / Math.PI)) * (_R + 5))
                            Dim y1 As Integer = _GY + _R + CInt(Math.Sin(_Dg2 / (180 / Math.PI)) * (_R + 5))
                            Dim x2 As Integer = _Gx + _R + CInt(Math.Cos(_Dg2 / (180 / Math.PI)) * (_R - 5))
                            Dim y2 As Integer = _GY + _R + CInt(Math.Sin(_Dg2 / (180 / Math.PI)) * (_R - 5))
                            _Graph.DrawLine(_Pen, x1, y1, x2, y2)
                            Using _Fnt As New Font("MS UI Gothic", 12, FontStyle.Bold)
                                Dim _ms = _Graph.MeasureString(Ix.ToString, _Fnt, 50, _SF)
                                x1 = _Gx + _R + CInt(Math.Cos(_Dg2 / (180 / Math.PI)) * (_R + 15)) - CInt(_ms.Width / 2)
                                y1 = _GY + _R + CInt(Math.Sin(_Dg2 / (180 / Math.PI)) * (_R + 15)) - CInt(_ms.Height / 2)
                                _Graph.DrawString(Ix.ToString, _Fnt, Brushes.Blue, x1, y1)
                            End Using
                        Next Ix
                    End If
                    ' Dashed reference line from just above the face down to the centre marks the
                    ' top of the dial.
                    Using Pen5 As New Pen(Color.DarkSlateGray, 2)
                        Pen5.DashStyle = Drawing2D.DashStyle.Dash
                        _Graph.DrawLine(Pen5, _Gx + _R, _GY - 5, _Gx + _R, _GY + _R)
                    End Using


                    ' In chase mode the marker is the window start D1, drawn from radius 60 (the
                    ' central disc's edge) to the rim as a wide yellow line under a red dotted
                    ' one; 90 is subtracted so 0 degrees points up.
                    If _RqChase Then  '追跡時刻 > 時分針
                        Dim XX = Now.AddHours(_ChaseSplit * -1)
                        St = _Min2Deg(_IntTimeS2Min(CInt(XX.ToString("HHmm")))) - 90
                        Dim x1 As Integer = _Gx + _R + CInt(Math.Cos(St / (180 / Math.PI)) * 60)
                        Dim y1 As Integer = _GY + _R + CInt(Math.Sin(St / (180 / Math.PI)) * 60)
                        Dim x2 As Integer = _Gx + _R + CInt(Math.Cos(St / (180 / Math.PI)) * _R)
                        Dim y2 As Integer = _GY + _R + CInt(Math.Sin(St / (180 / Math.PI)) * _R)
                        _Graph.DrawLine(_Pen3, x1, y1, x2, y2)
                        _Graph.DrawLine(_PenD, x1, y1, x2, y2)
                    Else

                        ' Outside chase mode the same two-pen marker is a fixed vertical line: at
                        ' the bottom when any shift flag is set, at the top otherwise, running
                        ' from 5 px beyond the rim to the central disc's edge.
                        If _ShiftedNxt OrElse _ShiftedPrv OrElse _FrcShiftPrv OrElse _FrcShiftNxt Then
                            _Graph.DrawLine(_Pen3, _Gx + _R, _GY + (_R * 2) + 5, _Gx + _R, _GY + _R + 60)
                            _Graph.DrawLine(_PenD, _Gx + _R, _GY + (_R * 2) + 5, _Gx + _R, _GY + _R + 60)

                        Else
                            _Graph.DrawLine(_Pen3, _Gx + _R, _GY - 5, _Gx + _R, _GY + _R - 60)
                            _Graph.DrawLine(_PenD, _Gx + _R, _GY - 5, _Gx + _R, _GY + _R - 60)
                        End If
                    End If
                    Dim XY = Now
                    ' Blue dotted hand at the current time, ending 2 px inside the rim; drawn
                    ' whatever date is selected.
                    St = _Min2Deg(_IntTimeS2Min(CInt(XY.ToString("HHmm")))) - 90
                    Dim x11 As Integer = _Gx + _R + CInt(Math.Cos(St / (180 / Math.PI)) * 60)
                    Dim y11 As Integer = _GY + _R + CInt(Math.Sin(St / (180 / Math.PI)) * 60)
                    Dim x21 As Integer = _Gx + _R + CInt(Math.Cos(St / (180 / Math.PI)) * (_R - 2))
                    Dim y21 As Integer = _GY + _R + CInt(Math.Sin(St / (180 / Math.PI)) * (_R - 2))
                    Using _Pen30 As New Pen(Color.Blue)
                        _Pen30.DashStyle = Drawing2D.DashStyle.Dot
                        _Graph.DrawLine(_Pen30, x11, y11, x21, y21)
                    End Using
                    ' The ring and dot on the rim mark the current minute only when today's dial
                    ' is shown.
                    If _SelDt = Today Then
                        St = _Min2Deg((Now.Hour * 60) + Now.Minute) - 90
                        Dim DX As Integer = _Gx + _R + CInt(Math.Cos(St / (180 / Math.PI)) * _R)
                        Dim DY As Integer = _GY + _R + CInt(Math.Sin(St / (180 / Math.PI)) * _R)
                        ' The offset of 5 centres the 10 px ring on the time point.
                        _Graph.DrawEllipse(_PenR, DX - 5, DY - 5, 10, 10)
                        _Graph.DrawEllipse(_Pen2, DX - 2, DY - 2, 4, 4)
                    End If


                    ' The central disc of radius 60 is drawn over the inner ends of all hands; the
                    ' date, time, weekday, second and year labels take the same colour so they
                    ' match the disc.
                    If _DayImg Then
                        _Graph.FillEllipse(Brushes.Aquamarine, _Gx + _R - 60, _GY + _R - 60, 120, 120)
                        _Form_Graf._L_DateDisp.BackColor = Color.Aquamarine
                        _Form_Graf._L_Sec.BackColor = Color.Aquamarine
                        _Form_Graf._L_TimeDisp.BackColor = Color.Aquamarine
                        _Form_Graf._L_WkDDisp.BackColor = Color.Aquamarine
                        _Form_Graf._L_Year.BackColor = Color.Aquamarine
                    Else
                        _Graph.FillEllipse(Brushes.LemonChiffon, _Gx + _R - 60, _GY + _R - 60, 120, 120)
                        _Form_Graf._L_DateDisp.BackColor = Color.LemonChiffon
                        _Form_Graf._L_Sec.BackColor = Color.LemonChiffon
                        _Form_Graf._L_TimeDisp.BackColor = Color.LemonChiffon
                        _Form_Graf._L_WkDDisp.BackColor = Color.LemonChiffon
                        _Form_Graf._L_Year.BackColor = Color.LemonChiffon
                    End If
                    _Graph.DrawEllipse(_Pen, _Gx + _R - 60, _GY + _R - 60, 120, 120)

                    ' Comments are drawn last, above the disc and hands. Text is the trimmed
                    ' _Comment, prefixed "★ " when _Img is set; when the block's item (a 1-based
                    ' _Item number into the _Item array) has _ItemSub > 0, " ☆" is added for empty
                    ' sub-data and " ★" otherwise. E.g. an empty comment with empty sub-data
                    ' becomes " ☆", trimmed to "☆".
                    If _ScdCnt > 0 Then 'comment
                        For _Ix = 0 To _ScdCnt - 1  'アイコン
                            _Rtn = _BlockTimeMod(_Scd(_Ix))
                            If _Rtn Is Nothing = False Then

                                _fStart = _Rtn(0)
                                _fEnd = _Rtn(1)
                                Dim _Stnm As String = Trim(_Scd(_Ix)._Comment)
                                If _Scd(_Ix)._Img Then _Stnm = "★ " & _Stnm

                                With _Item(_Scd(_Ix)._Item - 1)
                                    If ._ItemSub > 0 Then
                                        If Trim(_Scd(_Ix)._SubData) = "" Then _Stnm &= " ☆" Else _Stnm &= " ★"
                                    End If
                                End With
                                _Stnm = Trim(_Stnm)
                                _DrawCmnt(_Stnm, _fStart, _fEnd, _Scd(_Ix)._Item, _Ix, _Graph)
                            End If
                        Next
                    End If

                    ' A copy of the finished dial is kept in _BMP by way of a GDI bitmap handle;
                    ' Image.FromHbitmap copies it, so the handle is deleted at once to release the
                    ' GDI object. The previous _BMP is disposed unless the box still shows it as
                    ' Image.
                    _hBMP = _BMP2.GetHbitmap()
                    Dim _OldBMP = _BMP
                    _BMP = Image.FromHbitmap(_hBMP)
                    DeleteObject(_hBMP)
                    If _OldBMP IsNot Nothing AndAlso _OldBMP IsNot _Form_Graf._PB.Image Then _OldBMP.Dispose()

                    _Brnk = 0
                End Using
            End Using

            ' The new dial is installed before the old one is disposed, so the box never holds a
            ' disposed background.
            _Form_Graf._PB.BackgroundImage = _BMP2
            If _OldBMP2 IsNot Nothing AndAlso _OldBMP2 IsNot _BMP2 Then _OldBMP2.Dispose()
            ' The wallpaper is built only when requested and a file name is set, after the dial is
            ' complete.
            If _RqWallPaper AndAlso _WPFile = "" = False Then _MakWallPaper() : Exit Sub 'Waiting for Finishing Draw
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Sub _Graf2()
        Try
            Using _Pen4 As New Pen(Color.Cyan, 4),
                _Pen As New Pen(Color.Aquamarine, 4),
                _Pen5 As New Pen(Color.Cyan, 4)

                Dim _OldBMP = _BMP
                _BMP = New Bitmap(_Form_Graf._PB.Width, _Form_Graf._PB.Height)
                Using _Graph As Graphics = Graphics.FromImage(_BMP)

                    ' Transparent so the dial in BackgroundImage shows through wherever no guide
                    ' is drawn.
                    _Graph.Clear(Color.Transparent)
                    Dim _Dg As Integer
                    Dim St As Integer
                    Dim Ed As Integer
                    Dim St2 As Integer
                    Dim Ed2 As Integer
                    If _DrwBdr Then
                        ' Guides appear only with _DrwBdr set. The start guide at _VStartDtTm1 is
                        ' drawn for add mode, _OnLEdge or a move, unless _OnTEdge is set; the end
                        ' guide at _VEndDtTm1 for add mode once _InStartTime is False, for
                        ' _OnTEdge, or for a move, so a move shows both lines.
                        If (_InAddMode OrElse _OnLEdge) OrElse _OnTEdge OrElse _InTimeMove Then

                            If (_InAddMode OrElse _OnLEdge) OrElse _InTimeMove Then
                                If _OnTEdge = False Then
                                    _Dg = _Min2Deg(_DtTm2Min(_VStartDtTm1)) - 90
                                    ' Same radial geometry as the hands in _Graf, from radius 60
                                    ' to the rim; despite their names, St/Ed hold the inner
                                    ' point's x/y and St2/Ed2 the outer point's.
                                    St = _Gx + _R + CInt(Math.Cos(_Dg / (180 / Math.PI)) * 60)
                                    Ed = _GY + _R + CInt(Math.Sin(_Dg / (180 / Math.PI)) * 60)
                                    St2 = _Gx + _R + CInt(Math.Cos(_Dg / (180 / Math.PI)) * _R)
                                    Ed2 = _GY + _R + CInt(Math.Sin(_Dg / (180 / Math.PI)) * _R)
                                    _Graph.DrawLine(_Pen5, St, Ed, St2, Ed2)
                                End If
                            End If
                            If (_InAddMode AndAlso _InStartTime = False) OrElse _OnTEdge OrElse _InTimeMove Then
                                _Dg = _Min2Deg(_DtTm2Min(_VEndDtTm1)) - 90
                                St = _Gx + _R + CInt(Math.Cos(_Dg / (180 / Math.PI)) * 60)
                                Ed = _GY + _R + CInt(Math.Sin(_Dg / (180 / Math.PI)) * 60)
                                St2 = _Gx + _R + CInt(Math.Cos(_Dg / (180 / Math.PI)) * _R)
                                Ed2 = _GY + _R + CInt(Math.Sin(_Dg / (180 / Math.PI)) * _R)
                                _Graph.DrawLine(_Pen5, St, Ed, St2, Ed2)
                            End If
                        End If
                    End If

                End Using
                ' The old overlay is disposed after the swap; the previous _BMP, possibly the copy
                ' made in _Graf, is disposed too unless it is that same image, so nothing is
                ' disposed twice.
                Dim _OldImg = _Form_Graf._PB.Image
                _Form_Graf._PB.Image = _BMP
                If _OldImg IsNot Nothing AndAlso _OldImg IsNot _BMP Then _OldImg.Dispose()
                If _OldBMP IsNot Nothing AndAlso _OldBMP IsNot _OldImg Then _OldBMP.Dispose()
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
