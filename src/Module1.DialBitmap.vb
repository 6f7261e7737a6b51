' Renders a day's schedule as a round clock-face bitmap. _GrafPrt paints it in layers: face,
' schedule slices, icons, task marks, hour ticks and labels, hands, a central date disc, and
' finally comment labels. Each later layer covers the earlier ones. _DrawPie, _DrawIcon and
' _DrawCmnt each draw one block's slice, icon or label around the module-level centre (_Gx, _GY)
' and radius _R. All of them turn HHMM times into angles with _IntTimeS2Min and _Min2Deg minus 90,
' so a _Min2Deg result of 0 points straight up. The methods read shared module state such as _Scd,
' _Item, the brush lists, _SelDt and the chase and shift flags, and _DrawCmnt writes each label's
' rectangle back into _Scd.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Math

Partial Module Module1

#Disable Warning CC0022 ' Should dispose object
#Enable Warning CC0022 ' Should dispose object
#Disable Warning CC0022 ' Should dispose object
#Enable Warning CC0022 ' Should dispose object

    ''' <summary>
    ''' Builds a 920-pixel square bitmap whose dial has radius 400 and is centred at (460,460). On
    ''' any exception it logs the error and returns Nothing instead of a partly drawn image.
    ''' </summary>
    Public Function _GrafPrt() As Bitmap
        Dim Tx1, Ty1, Tx2, Ty2 As Single
        Dim Deg1, Deg2 As Single
        Dim Drawed() As Single = Nothing
        Dim Dx1, Dx2, Dy1 As Integer
        Dim Gx, Gy, Gr As Integer
        Dim Dt1, Dt2, CrtTimeI As Integer
        Dim DtChase1, DtChase2, Dt3 As DateTime
        Dim HS As System.Drawing.Drawing2D.HatchStyle
        Dim O() As Integer
        Dim I, J As Integer
        Dim D_Cmnt As String
        Dim BmpR As Bitmap = Nothing
        Dim PnK As Pen
        Dim Cx, Cy As Integer
        Dim S As SizeF
        Dim I2 As Integer
        Dim WkDateTime As DateTime
        Dim WkCulture As System.Globalization.CultureInfo

        Try
            HS = System.Drawing.Drawing2D.HatchStyle.Percent10

            ' DtChase1 lies _ChaseSplit hours before now and DtChase2 lies twelve hours after
            ' DtChase1, so together they bound the 12-hour span shown in chase mode.
            If _RqChase Then
                DtChase1 = Now.AddHours(_ChaseSplit * (-1))
                DtChase2 = Now.AddHours(12 - _ChaseSplit)
            End If

            ' Dial geometry for everything below: the centre is (Gx+Gr, Gy+Gr) = (460,460),
            ' matching the 800-pixel circle drawn at (60,60).
            Gr = 400
            Gx = 60
            Gy = 60
            ' The current time as an HHMM integer, e.g. 14:05 gives 1405, in the same form as the
            ' block bounds it is compared with.
            CrtTimeI = Now.Hour * 100 + Now.Minute

            WkDateTime = _NullDate
            If _SelIdx >= 0 AndAlso _SelIdx < _Scd.Count Then
                WkDateTime = _Scd(_SelIdx)._DtTm1
            End If

            Using PnR As New Pen(Color.Red, 6), PnB As New Pen(Color.Black, 2), PnY As New Pen(Color.Yellow, 4),
                  PnRY As New Pen(Color.Yellow, 8), PnCh1 As New Pen(Color.Red, 8), STT As New StringFormat()
                PnCh1.DashStyle = Drawing2D.DashStyle.Dot

                BmpR = New Bitmap(920, 920)
                Using G As Graphics = Graphics.FromImage(BmpR)
                    G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    G.Clear(Color.Transparent)

                    ' A background image fills 20..900, extending 20 px beyond the dial on every
                    ' side; the white face is painted only when there is no image.
                    If _UseBackImg = True Then
                        G.DrawImage(_BackBMP, 20, 20, 880, 880)
                    Else
                        G.FillEllipse(Brushes.White, 60, 60, 800, 800)
                    End If
                    G.DrawEllipse(PnB, 60, 60, 800, 800)

                    If _ScdCnt > 0 Then
                        ' First pass draws every slice and remembers the angles of the block that
                        ' contains the current time. An entry for which _BlockTimeMod returns
                        ' Nothing is skipped.
                        For I = 0 To _ScdCnt - 1
                            O = _BlockTimeMod(_Scd(I))
                            If O IsNot Nothing Then
                                Dt1 = O(0)
                                Dt2 = O(1)
                                Drawed = _DrawPieP(Dt1, Dt2, _Scd(I)._Item, G)
                                If Drawed IsNot Nothing Then
                                    ' Drawed(0) and Drawed(2) are later handed to DrawPie as the
                                    ' start angle and the sweep of the red outline.
                                    Tx1 = Drawed(0)
                                    Ty1 = Drawed(2)
                                End If
                                ' Begin and end action marks appear only when the bound returned
                                ' by _BlockTimeMod equals the entry's own _TimeS1 or _TimeS2.
                                If _Scd(I)._BgnScd > 0 AndAlso _Scd(I)._TimeS1 = Dt1 Then
                                    _DrawActP(Dt1, _Scd(I)._BgnScd, 1, G)
                                End If

                                If _Scd(I)._EndScd > 0 AndAlso _Scd(I)._TimeS2 = Dt2 Then
                                    _DrawActP(Dt2, _Scd(I)._EndScd, 2, G)
                                End If

                                ' A block that crosses midnight has its end raised by 2400 for
                                ' this comparison, so 2200–0100 becomes 2200–2500, and after
                                ' midnight both are lowered by 2400 again (-200–0100).
                                Dx1 = Dt1
                                Dx2 = Dt2
                                If Dx1 > Dx2 Then Dx2 += 2400
                                If Dx2 > 2400 AndAlso CrtTimeI < Dx1 Then Dx1 -= 2400 : Dx2 -= 2400

                                ' If several blocks contain the current time, the last matching
                                ' one in _Scd supplies the outline.
                                If Drawed IsNot Nothing AndAlso Dx1 <= CrtTimeI AndAlso Dx2 >= CrtTimeI Then
                                    Tx2 = Tx1
                                    Ty2 = Ty1
                                End If
                            End If
                        Next

                        ' Icons are drawn in a separate pass so that each one lies above every
                        ' slice, not only above the slices drawn before it.
                        For I = 0 To _ScdCnt - 1
                            O = _BlockTimeMod(_Scd(I))
                            If O IsNot Nothing Then
                                Dt1 = O(0)
                                Dt2 = O(1)
                                _DrawIconP(Dt1, Dt2, _Scd(I)._Item, G)
                            End If
                        Next

                        ' The outline appears only on today's view. Ty2 stays 0 when no block
                        ' contained the current time, so a zero sweep also suppresses it.
                        If _SelDt = Today AndAlso Ty2 > 0 Then
                            G.DrawPie(PnR, Gx, Gy, Gr * 2, Gr * 2, Tx2, Ty2)
                        End If

                    End If

                    ' Disabled tasks are skipped, and so are tasks for which _DtChk rejects today.
                    If _TaskList.Count > 0 Then
                        For J = 0 To _TaskList.Count - 1
                            _WkTaskStrct = _TaskList(J)
                            If _WkTaskStrct._Enable = False Then
                                Continue For
                            End If
                            If _DtChk(Today, _WkTaskStrct) = False Then
                                Continue For
                            End If
                            If _RqChase = True Then
                                ' In chase mode a task is kept only if its _ST lies strictly
                                ' between the two chase bounds; a value equal to either bound is
                                ' skipped.
                                If _WkTaskStrct._ST <= (_Dt2IntTimeL(DtChase1) \ 100) OrElse _WkTaskStrct._ST >= (_Dt2IntTimeL(DtChase2) \ 100) Then
                                    Continue For
                                End If
                            End If
                            ' Integer division by 100 drops the last two digits of _ST before
                            ' drawing.
                            _DrawTaskP(_WkTaskStrct._ST \ 100, _WkTaskStrct._Act, G)
                        Next
                    End If


                    ' Chase mode draws 12 ticks 30° apart; I2 = 12 gives -90 + 360 = 270°, which
                    ' is the top of the dial.
                    If _RqChase Then
                        For I2 = 1 To 12
                            Deg1 = -90 + 30 * I2
                            Cx = Gx + Gr + CInt(Cos(Deg1 / 57.29577951308232) * (Gr + 5))
                            Cy = Gy + Gr + CInt(Sin(Deg1 / 57.29577951308232) * (Gr + 5))
                            Dx1 = Gx + Gr + CInt(Cos(Deg1 / 57.29577951308232) * (Gr - 5))
                            Dy1 = Gy + Gr + CInt(Sin(Deg1 / 57.29577951308232) * (Gr - 5))
                            G.DrawLine(PnB, Cx, Cy, Dx1, Dy1)
                            ' Example for a morning start with DtChase1.Hour = 9: positions 10 and
                            ' 11 read 10 and 11, positions 1 to 9 read 13 to 21, and the top reads
                            ' 12.
                            If DtChase1.Hour < 12 Then
                                If I2 = 12 Then
                                    D_Cmnt = "12"
                                ElseIf I2 > (DtChase1.Hour Mod 12) Then
                                    D_Cmnt = I2.ToString
                                Else
                                    D_Cmnt = (I2 + 12).ToString
                                End If
                            Else
                                ' Example for an afternoon start with DtChase1.Hour = 15:
                                ' positions 4 to 11 read 16 to 23, positions 1 to 3 keep their
                                ' numbers, and the top reads 0.
                                If I2 = 12 Then
                                    D_Cmnt = "0"
                                ElseIf I2 > (DtChase1.Hour Mod 12) Then
                                    D_Cmnt = (I2 + 12).ToString
                                Else
                                    D_Cmnt = I2.ToString
                                End If
                            End If
                            ' Each label is centred on a point 20 px outside the rim by
                            ' subtracting half of its measured width and height.
                            Using HrFnt As New Drawing.Font("MS UI Gothic", 24, FontStyle.Bold)
                                S = G.MeasureString(D_Cmnt, HrFnt, 100, STT)
                                Cx = Gx + Gr + CInt(Cos(Deg1 / 57.29577951308232) * (Gr + 20)) - CInt(S.Width / 2)
                                Cy = Gy + Gr + CInt(Sin(Deg1 / 57.29577951308232) * (Gr + 20)) - CInt(S.Height / 2)
                                G.DrawString(D_Cmnt, HrFnt, Brushes.Blue, Cx, Cy)
                            End Using
                        Next
                    Else
                        ' The 24-hour face puts ticks 15° apart: 0 at the top, 6 on the right, 12
                        ' at the bottom and 18 on the left.
                        For I2 = 0 To 23
                            Deg1 = -90 + 15 * I2
                            ' 57.29577951308232 is degrees per radian. Each tick runs from 5 px
                            ' outside the rim to 5 px inside it.
                            Cx = Gx + Gr + CInt(Cos(Deg1 / 57.29577951308232) * (Gr + 5))
                            Cy = Gy + Gr + CInt(Sin(Deg1 / 57.29577951308232) * (Gr + 5))
                            Dx1 = Gx + Gr + CInt(Cos(Deg1 / 57.29577951308232) * (Gr - 5))
                            Dy1 = Gy + Gr + CInt(Sin(Deg1 / 57.29577951308232) * (Gr - 5))
                            G.DrawLine(PnB, Cx, Cy, Dx1, Dy1)
                            Using HrFnt As New Drawing.Font("MS UI Gothic", 24, FontStyle.Bold)
                                S = G.MeasureString(I2.ToString, HrFnt, 50, STT)
                                Cx = Gx + Gr + CInt(Cos(Deg1 / 57.29577951308232) * (Gr + 20)) - CInt(S.Width / 2)
                                Cy = Gy + Gr + CInt(Sin(Deg1 / 57.29577951308232) * (Gr + 20)) - CInt(S.Height / 2)
                                G.DrawString(I2.ToString, HrFnt, Brushes.Blue, Cx, Cy)
                            End Using
                        Next
                    End If

#Disable Warning CC0022 ' Should dispose object
                    ' A dashed radius runs from just above the rim down to the centre at the top
                    ' position.
                    PnK = New Pen(System.Drawing.Color.DarkSlateGray, 2)
#Enable Warning CC0022 ' Should dispose object
                    PnK.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    G.DrawLine(PnK, Gx + Gr, Gy - 5, Gx + Gr, Gy + Gr)
                    PnK.Dispose()

                    If _RqChase Then
                        ' The chase hand points at the time _ChaseSplit hours ago. Subtracting 90
                        ' converts to the GDI+ frame, where 0° is to the right and angles grow
                        ' clockwise.
                        Dt3 = Now.AddHours(_ChaseSplit * (-1))
                        Deg2 = _Min2Deg(_IntTimeS2Min(Dt3.ToString("HHmm"))) - 90

                        ' The hand starts at radius 120, the edge of the centre disc painted
                        ' later, and ends at the rim.
                        Cx = Gx + Gr + CInt(Cos(Deg2 / 57.29577951308232) * 120)
                        Cy = Gy + Gr + CInt(Sin(Deg2 / 57.29577951308232) * 120)

                        Dx1 = Gx + Gr + CInt(Cos(Deg2 / 57.29577951308232) * Gr)
                        Dy1 = Gy + Gr + CInt(Sin(Deg2 / 57.29577951308232) * Gr)
                        ' A thick yellow line with a dotted red line on top of it gives red dots
                        ' on a yellow band.
                        G.DrawLine(PnRY, Cx, Cy, Dx1, Dy1)
                        G.DrawLine(PnCh1, Cx, Cy, Dx1, Dy1)
                    Else
                        ' Outside chase mode the marker is fixed. It sits at the top when none of
                        ' the four shift flags is set; otherwise it sits on the lower half, from
                        ' just below the rim to 120 px below the centre.
                        If _ShiftedNxt = False AndAlso _ShiftedPrv = False AndAlso _
                                                       _FrcShiftPrv = False AndAlso _
                                                       _FrcShiftNxt = False Then
                            G.DrawLine(PnRY, Gx + Gr, Gy - 5, Gx + Gr, Gy + Gr - 60)
                            G.DrawLine(PnCh1, Gx + Gr, Gy - 5, Gx + Gr, Gy + Gr - 60)
                        Else
                            G.DrawLine(PnRY, Gx + Gr, Gy + Gr * 2 + 5, Gx + Gr, Gy + Gr + 120)
                            G.DrawLine(PnCh1, Gx + Gr, Gy + Gr * 2 + 5, Gx + Gr, Gy + Gr + 120)
                        End If
                    End If

                    ' The blue dotted hand shows the current time and reaches 4 px short of the
                    ' rim.
                    Deg2 = _Min2Deg(_IntTimeS2Min(Now.ToString("HHmm"))) - 90
                    Cx = Gx + Gr + CInt(Cos(Deg2 / 57.29577951308232) * 120)
                    Cy = Gy + Gr + CInt(Sin(Deg2 / 57.29577951308232) * 120)

                    Dx1 = Gx + Gr + CInt(Cos(Deg2 / 57.29577951308232) * (Gr - 4))
                    Dy1 = Gy + Gr + CInt(Sin(Deg2 / 57.29577951308232) * (Gr - 4))
#Disable Warning CC0022 ' Should dispose object
                    ' The Try/Finally block disposes the pen even if drawing throws.
                    Dim PnD As Pen = New Pen(Color.Blue)
#Enable Warning CC0022 ' Should dispose object
                    Try
                        PnD.DashStyle = Drawing2D.DashStyle.Dot
                        G.DrawLine(PnD, Cx, Cy, Dx1, Dy1)
                    Finally
                        PnD?.Dispose()
                    End Try

                    ' A red ring with a yellow core marks the current minute on the rim, but only
                    ' on today's view.
                    If _SelDt = Today Then
                        Deg2 = _Min2Deg(Now.Hour * 60 + Now.Minute) - 90

                        Cx = Gx + Gr + CInt(Cos(Deg2 / 57.29577951308232) * Gr)
                        Cy = Gy + Gr + CInt(Sin(Deg2 / 57.29577951308232) * Gr)
                        G.DrawEllipse(PnR, Cx - 5, Cy - 5, 10, 10)
                        G.DrawEllipse(PnY, Cx - 2, Cy - 2, 4, 4)
                    End If


                    ' The disc spans 340..580 and is centred on 460 with radius 120. Its edge is
                    ' where the hands begin, and it covers the dashed radius's inner half.
                    G.FillEllipse(Brushes.White, 340, 340, 240, 240)
                    G.DrawEllipse(PnB, 340, 340, 240, 240)
                    ' With the Japanese calendar the year shows only the first character of the
                    ' era name ("gg") plus the two-digit era year; otherwise it shows the
                    ' four-digit year.
                    If _JCal = True Then
                        WkCulture = New System.Globalization.CultureInfo("ja-jp", True)
                        WkCulture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
                        G.DrawString(_SelDt.ToString("gg", WkCulture).Substring(0, 1) + _SelDt.ToString("yy年", WkCulture),
                                     New Drawing.Font("MS UI Gothic", 26, FontStyle.Bold), Brushes.Black, 405, 385)
                    Else
                        G.DrawString(_SelDt.ToString("yyyy年"),
                                     New Drawing.Font("MS UI Gothic", 26, FontStyle.Bold), Brushes.Black, 405, 385)
                    End If

                    G.DrawString(_SelDt.ToString("MM月dd日"),
                                 New Drawing.Font("MS UI Gothic", 30, FontStyle.Bold), Brushes.Black, 370, 425)
                    G.DrawString(_SelDt.ToString("(ddd)"),
                                 New Drawing.Font("MS UI Gothic", 26, FontStyle.Bold), Brushes.Black, 425, 470)
                    G.DrawString(Now.ToString("HH時mm分"),
                                 New Drawing.Font("MS UI Gothic", 24, FontStyle.Bold), Brushes.Black, 390, 510)

                    ' Labels are drawn in the last pass so they lie above the hands and the disc.
                    ' A leading star marks _Img, and a trailing ★ or ☆ marks whether _SubData is
                    ' filled for items with _ItemSub > 0.
                    If _ScdCnt > 0 Then
                        For I = 0 To _ScdCnt - 1
                            O = _BlockTimeMod(_Scd(I))
                            If O IsNot Nothing Then
                                Dt1 = O(0)
                                Dt2 = O(1)
                                D_Cmnt = Trim(_Scd(I)._Comment)
                                If _Scd(I)._Img = True Then D_Cmnt = "★ " + D_Cmnt
                                If _Item(_Scd(I)._Item - 1)._ItemSub > 0 Then
                                    If Trim(_Scd(I)._SubData) <> "" Then
                                        D_Cmnt += " ★"
                                    Else
                                        D_Cmnt += " ☆"
                                    End If
                                End If
                                ' Trimming removes the space left when the comment is blank, so "★
                                ' " becomes "★" and " ☆" becomes "☆".
                                D_Cmnt = Trim(D_Cmnt)
                                _DrawCmntP(D_Cmnt, Dt1, Dt2, _Scd(I)._Item, G)
                            End If
                        Next
                    End If

                    ' The image is copied to the clipboard unless _RqWallPaper is set; the
                    ' clipboard needs an STA thread.
                    If _RqWallPaper = False Then
                        Clipboard.SetImage(BmpR)
                    End If
                End Using
            End Using

            ' The Using blocks have already disposed the Graphics and pens, and the caller owns
            ' the returned bitmap.
            Return BmpR
        Catch ex As Exception
            ' On failure the half-built bitmap is disposed, so only Nothing leaves the method.
            BmpR?.Dispose()
            _LogOut(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills one block's slice with the item's brush, draws dashed radii at both edges and returns
    ''' {start angle, end angle, sweep} in GDI+ degrees. It returns Nothing for an invalid item or
    ''' on error.
    ''' </summary>
    Public Function _DrawPie(_Time1 As Integer, _Time2 As Integer, _Item As Integer, _G As Graphics) As Single()
        Dim Tx1, Tx2, Ties As Single
        Dim Ret() As Single
        Dim PnK As Pen = Nothing
        Dim X1, X2, Y1, Y2 As Integer
        Dim WkBrsh As SolidBrush = Nothing
        Dim WkColor As Color

        Try
            ' Valid items are 1.._ItemCnt-1; the brush index is _Item - 1.
            If _Item = 0 OrElse _Item > _ItemCnt - 1 Then Return Nothing

#Disable Warning CC0022 ' Should dispose object
            PnK = New Pen(Color.DarkSlateGray, 1)
#Enable Warning CC0022 ' Should dispose object
            PnK.DashStyle = Drawing2D.DashStyle.Dash

            Tx1 = _Min2Deg(_IntTimeS2Min(_Time1)) - 90
            Tx2 = _Min2Deg(_IntTimeS2Min(_Time2)) - 90

            ' The sweep wraps past the top of the dial, e.g. start 240 and end -60 give -300, plus
            ' 360, which is 60. Equal times give a zero sweep, not a full circle.
            Ties = Tx2 - Tx1
            If Ties < 0 Then Ties += 360

            ' Over a background image the item colour is made translucent. _Alpha works as a
            ' percentage: 50 gives alpha 128, and 100 gives 256, which is clamped to 255.
            If _UseBackImg Then
                WkColor = _BrshL(_Item - 1).Color
#Disable Warning CC0022 ' Should dispose object
                WkBrsh = New SolidBrush(Color.FromArgb(Math.Min(255, CInt(_Alpha / 100 * 256)), WkColor.R, WkColor.G, WkColor.B))
#Enable Warning CC0022 ' Should dispose object
                _G.FillPie(WkBrsh, _Gx, _GY, _R * 2, _R * 2, Tx1, Ties)
            Else
                _G.FillPie(_BrshL(_Item - 1), _Gx, _GY, _R * 2, _R * 2, Tx1, Ties)
            End If

            ' The boundary lines run from radius 60 out to the rim, first at the start angle and
            ' then at the end angle.
            X1 = _Gx + _R + CInt(Cos(Tx1 / 57.29577951308232) * 60)
            Y1 = _GY + _R + CInt(Sin(Tx1 / 57.29577951308232) * 60)
            X2 = _Gx + _R + CInt(Cos(Tx1 / 57.29577951308232) * _R)
            Y2 = _GY + _R + CInt(Sin(Tx1 / 57.29577951308232) * _R)
            _G.DrawLine(PnK, X1, Y1, X2, Y2)

            X1 = _Gx + _R + CInt(Cos(Tx2 / 57.29577951308232) * 60)
            Y1 = _GY + _R + CInt(Sin(Tx2 / 57.29577951308232) * 60)
            X2 = _Gx + _R + CInt(Cos(Tx2 / 57.29577951308232) * _R)
            Y2 = _GY + _R + CInt(Sin(Tx2 / 57.29577951308232) * _R)
            _G.DrawLine(PnK, X1, Y1, X2, Y2)

            Ret = New Single() {Tx1, Tx2, Ties}
            Return Ret
        Catch ex As Exception
            _LogOut(ex)
            Return Nothing
        Finally
            ' The null-conditional disposals also cover the early return, where neither object was
            ' created.
            PnK?.Dispose()
            WkBrsh?.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Places the item's icon at 60% of the radius, midway through the block's arc; it does nothing
    ''' when icons are off or there are no items.
    ''' </summary>
    Public Sub _DrawIcon(_Time1 As Integer, _Time2 As Integer, _Item As Integer, _G As Graphics)
        Dim Tx1, Tx2 As Integer
        Dim Tcenter As Integer
        Dim X, Y As Integer

        Try
            If _ItemCnt = 0 Then Exit Sub
            If _RqIcon = True Then
                ' The angles are stored as Integer, so fractional degrees are rounded.
                Tx1 = _Min2Deg(_IntTimeS2Min(_Time1)) - 90
                Tx2 = _Min2Deg(_IntTimeS2Min(_Time2)) - 90

                ' Example: Tx1 = 240 and Tx2 = -60 become 240 and 300, giving a centre of 270,
                ' straight up.
                If Tx2 < Tx1 Then
                    Tx2 += 360
                End If

                Tcenter = Tx1 + (Tx2 - Tx1) \ 2

                ' Subtracting half the icon's size centres the image on the computed point; an
                ' out-of-range _Item raises an exception that is logged.
                X = _Gx + _R + CInt(Cos(Tcenter * Math.PI / 180) * Int(_R * 0.6)) - CInt(_ItemIcon(_Item - 1).Width / 2)
                Y = _Gx + _R + CInt(Sin(Tcenter * Math.PI / 180) * Int(_R * 0.6)) - CInt(_ItemIcon(_Item - 1).Height / 2)

                _G.DrawImage(_ItemIcon(_Item - 1), New Point(X, Y))
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws a block's comment label at 70% of the radius, midway through its arc, and for _Idx
    ''' &gt; -1 stores the label's rectangle on that _Scd entry.
    ''' </summary>
    Public Sub _DrawCmnt(_Cmnt As String, _Time1 As Integer, _Time2 As Integer, _Item As Integer,
                         _Idx As Integer, _G As Graphics)
        Dim Tx1, Tx2, Ties As Single
        Dim Tcenter As Single
        Dim X, Y As Integer
        Dim WkSize As SizeF
        Dim STT As StringFormat
        Dim WkRct As Rectangle

        Try
            ' Blank comments, items outside 1..89 and an empty _BrshL2 draw nothing.
            If Trim(_Cmnt) = "" OrElse _Item = 0 OrElse _BrshL2.Count = 0 _
                                                    OrElse _Item < 1 OrElse _Item >= 90 Then Exit Sub
            ' Only the first element of the _GetKana result is drawn, and the shared _GK field is
            ' overwritten on each call.
            _GK = _GetKana(Trim(_Cmnt))
            If _GK Is Nothing Then Exit Sub
            ' A label that passes _PathValid is shown as its bare file name, so "docs\notes.txt"
            ' becomes "<notes>".
            If _PathValid(_GK(0)) = True Then
                _GK(0) = "<" + Path.GetFileNameWithoutExtension(_GK(0)) + ">"
            End If

            Tx1 = _Min2Deg(_IntTimeS2Min(_Time1)) - 90
            Tx2 = _Min2Deg(_IntTimeS2Min(_Time2)) - 90

            Ties = Tx2 - Tx1
            If Ties < 0 Then
                Ties += 360
            End If

            ' The centre angle is kept fractional here, e.g. start 240 and sweep 60 give 270.
            Tcenter = Tx1 + Ties / 2

            STT = New StringFormat()
            Try
                ' The label is measured with the same font it is drawn with and may wrap at 250
                ' px, so the centring offsets and the stored rectangle match the drawn text.
                WkSize = _G.MeasureString(_GK(0), New Drawing.Font("MS UI Gothic", 10, FontStyle.Bold), 250, STT)
                X = _Gx + _R + CInt(Cos(Tcenter * Math.PI / 180) * Int(_R * 0.7)) - CInt(WkSize.Width / 2)
                Y = _Gx + _R + CInt(Sin(Tcenter * Math.PI / 180) * Int(_R * 0.7)) - CInt(WkSize.Height / 2)


                ' Four white copies offset diagonally by 1 px form a halo, so the coloured text
                ' stays readable over any slice colour.
                Using LblFnt As New Drawing.Font("MS UI Gothic", 10, FontStyle.Bold), WhtBrsh As New SolidBrush(Color.White)
                    _G.DrawString(_GK(0), LblFnt, WhtBrsh, X - 1, Y - 1)
                    _G.DrawString(_GK(0), LblFnt, WhtBrsh, X - 1, Y + 1)
                    _G.DrawString(_GK(0), LblFnt, WhtBrsh, X + 1, Y - 1)
                    _G.DrawString(_GK(0), LblFnt, WhtBrsh, X + 1, Y + 1)
                    _G.DrawString(_GK(0), LblFnt, _BrshL2(_Item - 1), X, Y)
                End Using

                ' The entry is copied, changed and stored back, so the new _Rct reaches _Scd even
                ' when its elements are value types.
                If _Idx > -1 Then
                    WkRct = New Rectangle(X, Y, CInt(WkSize.Width), CInt(WkSize.Height))
                    _WkStrct_Scd = _Scd(_Idx)
                    _WkStrct_Scd._Rct = WkRct
                    _Scd(_Idx) = _WkStrct_Scd
                End If
            Finally
                STT?.Dispose()
            End Try
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
