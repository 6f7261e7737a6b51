' Draws time marks, coloured pie segments, icons and comment labels on a round clock-style dial,
' and rebuilds the task list box on _Form_Opt. Each drawing method turns a time into an angle by
' passing it through _IntTimeS2Min and then _Min2Deg. Methods without the P suffix use the module
' geometry _Gx, _GY and _R. Methods with the P suffix use a fixed 800-pixel circle whose bounding
' box starts at (60,60). Every method paints straight onto the Graphics it is given, so later
' calls cover earlier ones, and each method passes any exception to _LogOut instead of rethrowing
' it.
Option Explicit On
Option Strict On

Partial Module Module1
    ''' <summary>
    ''' Puts a 10-pixel dot just inside the rim of the screen dial at the given time. The dial
    ''' centre is (_Gx+_R, _GY+_R) and the dot sits 12 pixels in from radius _R.
    ''' </summary>
    Public Sub _DrawAct(_Time As Integer, _Type As Integer, _Pos As Integer, _G As Graphics)
        Try
            Dim _Deg As Integer
            Dim _CX As Integer
            Dim _CY As Integer
            ' The Finally block disposes the pen even when a drawing call throws.
            Dim _PN As New Pen(Color.Black, 2)
            Try
                ' Moves the dot 3 degrees clockwise when _Pos is 1 and 3 degrees anticlockwise for
                ' any other value. Two marks at the same time therefore sit side by side instead
                ' of on top of each other.
                If _Pos = 1 Then
                    _Deg = _Min2Deg(_IntTimeS2Min(_Time)) + 3
                Else
                    _Deg = _Min2Deg(_IntTimeS2Min(_Time)) - 3
                End If
                ' Angle 0 points to 12 o'clock and grows clockwise, because x uses +sin and y uses
                ' −cos while screen y grows downward. Subtracting 5 turns the centre point into
                ' the top-left corner of the 10×10 box. For example, at 90° x is centre + (_R−12)
                ' − 5 and y is centre − 5.
                _CX = CInt(Int(_Gx + _R + (_R - 12) * Math.Sin(_Deg / 180 * Math.PI))) - 5
                _CY = CInt(Int(_GY + _R - (_R - 12) * Math.Cos(_Deg / 180 * Math.PI))) - 5
                ' Types 0 to 8 choose a fill colour. Any other type gets no fill and only the
                ' black outline below.
                Select Case _Type
                    Case 0
                        _G.FillEllipse(Brushes.Red, _CX, _CY, 10, 10)
                    Case 1
                        _G.FillEllipse(Brushes.RoyalBlue, _CX, _CY, 10, 10)
                    Case 2
                        _G.FillEllipse(Brushes.Black, _CX, _CY, 10, 10)
                    Case 3
                        _G.FillEllipse(Brushes.Yellow, _CX, _CY, 10, 10)
                    Case 4
                        _G.FillEllipse(Brushes.White, _CX, _CY, 10, 10)
                    Case 5
                        _G.FillEllipse(Brushes.Violet, _CX, _CY, 10, 10)
                    Case 6
                        _G.FillEllipse(Brushes.Tomato, _CX, _CY, 10, 10)
                    Case 7
                        _G.FillEllipse(Brushes.Tan, _CX, _CY, 10, 10)
                    Case 8
                        _G.FillEllipse(Brushes.SpringGreen, _CX, _CY, 10, 10)
                End Select
                ' The outline is drawn after the fill, so the whole ring stays visible.
                _G.DrawEllipse(_PN, _CX, _CY, 10, 10)
            Finally
                If _PN IsNot Nothing Then
                    _PN.Dispose()
                End If
            End Try
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Puts a 10-pixel marker 12 pixels outside the rim of the screen dial, at the exact time angle
    ''' with no sideways offset.
    ''' </summary>
    Public Sub _DrawTask(_Time As Integer, _Type As Integer, _G As Graphics)
        Try
            Dim _Deg As Integer
            Dim _CX As Integer
            Dim _CY As Integer

            _Deg = _Min2Deg(_IntTimeS2Min(_Time))
            _CX = CInt(Int(_Gx + _R + (_R + 12) * Math.Sin(_Deg / 180 * Math.PI))) - 5
            _CY = CInt(Int(_GY + _R - (_R + 12) * Math.Cos(_Deg / 180 * Math.PI))) - 5

            ' The dim grey outline is drawn before the fill, so the fill paints over the inner
            ' half of its 2-pixel stroke.
            Using _PN As New Pen(Color.DimGray, 2)
                _G.DrawEllipse(_PN, _CX, _CY, 10, 10)
            End Using

            ' Types 1 to 9 are filled. Type 9 is red here, while red is type 0 in _DrawAct. Type 0
            ' or any other value leaves only the grey ring.
            Select Case _Type
                Case 1
                    _G.FillEllipse(Brushes.RoyalBlue, _CX, _CY, 10, 10)
                Case 2
                    _G.FillEllipse(Brushes.Black, _CX, _CY, 10, 10)
                Case 3
                    _G.FillEllipse(Brushes.Yellow, _CX, _CY, 10, 10)
                Case 4
                    _G.FillEllipse(Brushes.White, _CX, _CY, 10, 10)
                Case 5
                    _G.FillEllipse(Brushes.Violet, _CX, _CY, 10, 10)
                Case 6
                    _G.FillEllipse(Brushes.Tomato, _CX, _CY, 10, 10)
                Case 7
                    _G.FillEllipse(Brushes.Tan, _CX, _CY, 10, 10)
                Case 8
                    _G.FillEllipse(Brushes.SpringGreen, _CX, _CY, 10, 10)
                Case 9
                    _G.FillEllipse(Brushes.Red, _CX, _CY, 10, 10)
            End Select

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the print-dial sector from _Time1 clockwise to _Time2 in the colour of item _Item and
    ''' draws a dashed radius at each edge. It returns {start, end, sweep} in degrees, or Nothing
    ''' when it rejects the item or fails.
    ''' </summary>
    Public Function _DrawPieP(_Time1 As Integer, _Time2 As Integer, _Item As Integer, _G As Graphics) As Single()
        Try
            ' Items are 1-based into _BrshL. Only 1 to _BrshL.Count−1 get past this check.
            If _Item = 0 OrElse _Item >= _BrshL.Count Then Return Nothing

            Dim _Deg1 As Single
            Dim _Deg2 As Single
            Dim _DegRng As Single
            Dim _X1 As Integer
            Dim _Y1 As Integer
            Dim _X2 As Integer
            Dim _Y2 As Integer
            Dim _IR As Integer
            Dim _CX As Integer
            Dim _CY As Integer

            ' The print dial's bounding box is 800×800 at (60,60), so its centre is (460,460).
            _IR = 400
            _CX = 60
            _CY = 60
            Dim _PN2 As New Pen(Color.DarkSlateGray, 1)
            _PN2.DashStyle = Drawing2D.DashStyle.Dash

            ' FillPie measures angles clockwise from 3 o'clock. Subtracting 90 moves zero to 12
            ' o'clock, matching the sin/cos marks.
            _Deg1 = _Min2Deg(_IntTimeS2Min(_Time1)) - 90
            _Deg2 = _Min2Deg(_IntTimeS2Min(_Time2)) - 90
            _DegRng = _Deg2 - _Deg1
            ' This step keeps the sweep clockwise across midnight. For example, 330° and 30° give
            ' 240 and −60, so the sweep is −300+360 = 60.
            If _DegRng < 0 Then _DegRng = _DegRng + 360

            If _UseBackImg = True Then

                Dim _Col As Color = _BrshL(_Item - 1).Color
                ' When a background image is used, the item colour is made partly see-through. The
                ' alpha is _Alpha/100×256, capped at 255, so 50 gives 128 and 100 gives 255.
                Using _SBrsh As New SolidBrush(Color.FromArgb(Math.Min(255, CInt(_Alpha / 100 * 256)), _Col.R, _Col.G, _Col.B))
                    _G.FillPie(_SBrsh, _CX, _CY, _IR * 2, _IR * 2, _Deg1, _DegRng)
                End Using
            Else
                _G.FillPie(_BrshL(_Item - 1), _CX, _CY, _IR * 2, _IR * 2, _Deg1, _DegRng)
            End If

            ' 57.2957… is degrees per radian. Each dashed line runs from radius 60 out to the rim
            ' at the segment's start angle, and the next block does the same at its end angle.
            _X2 = _CX + _IR + CInt(Math.Cos(_Deg1 / 57.29577951308232) * 60)
            _Y2 = _CY + _IR + CInt(Math.Sin(_Deg1 / 57.29577951308232) * 60)
            _X1 = _CX + _IR + CInt(Math.Cos(_Deg1 / 57.29577951308232) * _IR)
            _Y1 = _CY + _IR + CInt(Math.Sin(_Deg1 / 57.29577951308232) * _IR)
            _G.DrawLine(_PN2, _X2, _Y2, _X1, _Y1)
            _X2 = _CX + _IR + CInt(Math.Cos(_Deg2 / 57.29577951308232) * 60)
            _Y2 = _CY + _IR + CInt(Math.Sin(_Deg2 / 57.29577951308232) * 60)
            _X1 = _CX + _IR + CInt(Math.Cos(_Deg2 / 57.29577951308232) * _IR)
            _Y1 = _CY + _IR + CInt(Math.Sin(_Deg2 / 57.29577951308232) * _IR)
            _G.DrawLine(_PN2, _X2, _Y2, _X1, _Y1)
            _PN2.Dispose()
            ' The returned angles are in the shifted FillPie frame, with 0 at 3 o'clock, and not
            ' in dial degrees.
            Dim _Deg(2) As Single
            _Deg(0) = _Deg1
            _Deg(1) = _Deg2
            _Deg(2) = _DegRng
            Return _Deg
        Catch ex As Exception
            _LogOut(ex)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Draws the item's icon at double size, centred at 60% of the print radius on the angle
    ''' halfway through the segment. It does nothing when _ItemCnt is 0 or _RqIcon is False.
    ''' </summary>
    Public Sub _DrawIconP(_Time1 As Integer, _Time2 As Integer, _Item As Integer, _G As Graphics)
        Try
            Dim _Deg1 As Integer
            Dim _Deg2 As Integer
            Dim _DegRng As Integer
            Dim _DegC As Integer
            Dim X1 As Integer
            Dim Y1 As Integer
            Dim _IR As Integer
            Dim _CX As Integer
            Dim _CY As Integer

            _IR = 400
            _CX = 60
            _CY = 60

            If _ItemCnt = 0 Then Exit Sub
            If _RqIcon = False Then Exit Sub
            _Deg1 = _Min2Deg(_IntTimeS2Min(_Time1)) - 90
            _Deg2 = _Min2Deg(_IntTimeS2Min(_Time2)) - 90
            _DegRng = _Deg2 - _Deg1
            If _DegRng < 0 Then _DegRng = _DegRng + 360
            ' Integer division halves the sweep. For example, a start of 0 and an end of −90 give
            ' a sweep of 270, so the midpoint is 0 + 135 = 135, toward the lower left.
            _DegC = (_Deg1 + _DegRng \ 2)

            ' Int(400×0.6) is 240 pixels from the centre. Subtracting one icon width and height
            ' centres the doubled image, which is 2W by 2H, on that point.
            X1 = _CX + _IR + CInt(Math.Cos(_DegC * Math.PI / 180) * Int(_IR * 0.6)) - _ItemIcon(_Item - 1).Width
            Y1 = _CX + _IR + CInt(Math.Sin(_DegC * Math.PI / 180) * Int(_IR * 0.6)) - _ItemIcon(_Item - 1).Height
            Dim _Rect As New Rectangle(X1, Y1, _ItemIcon(_Item - 1).Width * 2, _ItemIcon(_Item - 1).Height * 2)
            _G.DrawImage(_ItemIcon(_Item - 1), _Rect)

        Catch ex As Exception
            _LogOut(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Writes the comment for a segment at 70% of the print radius on the segment's middle angle,
    ''' drawn in the item's _BrshL2 colour with a white edge.
    ''' </summary>
    Public Sub _DrawCmntP(_Cmnt As String, _Time1 As Integer, _Time2 As Integer, _Item As Integer, _G As Graphics)
        Try
            Dim _Deg1 As Integer
            Dim _Deg2 As Integer
            Dim _DegRng As Integer
            Dim _DegC As Integer
            Dim X1 As Integer
            Dim Y1 As Integer
            Dim _SizeF As SizeF
            Dim _IR As Integer
            Dim _CX As Integer
            Dim _CY As Integer

            _IR = 400
            _CX = 60
            _CY = 60

            If Trim(_Cmnt) = "" OrElse _Item = 0 Then Exit Sub
            If _BrshL2.Count = 0 Then Exit Sub
            If _Item < 1 Then Exit Sub
            If _Item >= 90 Then Exit Sub

            ' The result is kept in the module-level _GK, so other code sees the text from the
            ' last comment drawn here.
            _GK = _GetKana(Trim(_Cmnt))
            If _GK Is Nothing Then Exit Sub
            ' When the text is a valid path, only the file name is shown. For example, a path
            ' ending in report.txt is shown as <report>.
            If _PathValid(_GK(0)) = True Then
                _GK(0) = "<" & System.IO.Path.GetFileNameWithoutExtension(_GK(0)) & ">"
            End If

            _Deg1 = _Min2Deg(_IntTimeS2Min(_Time1)) - 90
            _Deg2 = _Min2Deg(_IntTimeS2Min(_Time2)) - 90
            _DegRng = _Deg2 - _Deg1
            If _DegRng < 0 Then _DegRng = _DegRng + 360
            _DegC = (_Deg1 + _DegRng \ 2)

            Using _SF As New StringFormat, _Fnt As New Font("MS UI Gothic", 22, FontStyle.Regular), _WBrsh As New SolidBrush(Color.White)
                ' Measures with a wrap width of 250, so long text breaks into several lines. The
                ' measured size then centres the block on the point 280 pixels out.
                _SizeF = _G.MeasureString(_GK(0), _Fnt, 250, _SF)
                X1 = _CX + _IR + CInt(Math.Cos(_DegC * Math.PI / 180) * Int(_IR * 0.7)) - CInt(_SizeF.Width / 2)
                Y1 = _CX + _IR + CInt(Math.Sin(_DegC * Math.PI / 180) * Int(_IR * 0.7)) - CInt(_SizeF.Height / 2)
                ' Four white copies offset diagonally by 2 pixels form a halo, which keeps the
                ' text readable on any segment colour.
                _G.DrawString(_GK(0), _Fnt, _WBrsh, X1 - 2, Y1 - 2)
                _G.DrawString(_GK(0), _Fnt, _WBrsh, X1 - 2, Y1 + 2)
                _G.DrawString(_GK(0), _Fnt, _WBrsh, X1 + 2, Y1 - 2)
                _G.DrawString(_GK(0), _Fnt, _WBrsh, X1 + 2, Y1 + 2)
                ' The coloured copy is drawn last so it lies on top of the white halo.
                _G.DrawString(_GK(0), _Fnt, _BrshL2(_Item - 1), X1, Y1)
            End Using
        Catch ex As Exception
            _LogOut(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Print version of _DrawAct. It draws a 20-pixel dot 20 pixels inside the 400-pixel radius,
    ''' with the same ±3 degree offset.
    ''' </summary>
    Public Sub _DrawActP(_Time As Integer, _Type As Integer, _Pos As Integer, _G As Graphics)
        Try
            Dim _Deg As Integer
            Dim _CX As Integer
            Dim _CY As Integer
            Dim _IR As Integer
            Dim _X As Integer
            Dim _Y As Integer

            _IR = 400
            _X = 60
            _Y = 60

            If _Pos = 1 Then
                _Deg = _Min2Deg(_IntTimeS2Min(_Time)) + 3
            Else
                _Deg = _Min2Deg(_IntTimeS2Min(_Time)) - 3
            End If
            ' The radius is 380 from the centre (460,460). Subtracting 10 centres the 20×20 box.
            ' Angle 0 is at 12 o'clock and grows clockwise.
            _CX = CInt(Int(_X + _IR + (_IR - 20) * Math.Sin(_Deg / 180 * Math.PI))) - 10
            _CY = CInt(Int(_Y + _IR - (_IR - 20) * Math.Cos(_Deg / 180 * Math.PI))) - 10
            Select Case _Type
                Case 0
                    _G.FillEllipse(Brushes.Red, _CX, _CY, 20, 20)
                Case 1
                    _G.FillEllipse(Brushes.RoyalBlue, _CX, _CY, 20, 20)
                Case 2
                    _G.FillEllipse(Brushes.Black, _CX, _CY, 20, 20)
                Case 3
                    _G.FillEllipse(Brushes.Yellow, _CX, _CY, 20, 20)
                Case 4
                    _G.FillEllipse(Brushes.White, _CX, _CY, 20, 20)
                Case 5
                    _G.FillEllipse(Brushes.Violet, _CX, _CY, 20, 20)
                Case 6
                    _G.FillEllipse(Brushes.Tomato, _CX, _CY, 20, 20)
                Case 7
                    _G.FillEllipse(Brushes.Tan, _CX, _CY, 20, 20)
                Case 8
                    _G.FillEllipse(Brushes.SpringGreen, _CX, _CY, 20, 20)
            End Select
            Using _PN As New Pen(Color.Black, 2)
                _G.DrawEllipse(_PN, _CX, _CY, 20, 20)
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Print version of _DrawTask. It draws a 20-pixel marker centred 17 pixels outside the print
    ''' rim.
    ''' </summary>
    Public Sub _DrawTaskP(_Time As Integer, _Type As Integer, _G As Graphics)
        Try
            Dim _Deg As Integer
            Dim _CX As Integer
            Dim _CY As Integer
            Dim _IR As Integer
            Dim _X As Integer
            Dim _Y As Integer

            _IR = 400
            _X = 60
            _Y = 60

            _Deg = _Min2Deg(_IntTimeS2Min(_Time))
            ' The radius is 417 from the centre (460,460). The grey outline comes first and the
            ' fill is drawn over it, as in the screen version.
            _CX = CInt(Int(_X + _IR + (_IR + 17) * Math.Sin(_Deg / 180 * Math.PI))) - 10
            _CY = CInt(Int(_Y + _IR - (_IR + 17) * Math.Cos(_Deg / 180 * Math.PI))) - 10

            Using _PN As New Pen(Color.DimGray, 2)
                _G.DrawEllipse(_PN, _CX, _CY, 20, 20)
            End Using

            Select Case _Type
                Case 1
                    _G.FillEllipse(Brushes.RoyalBlue, _CX, _CY, 20, 20)
                Case 2
                    _G.FillEllipse(Brushes.Black, _CX, _CY, 20, 20)
                Case 3
                    _G.FillEllipse(Brushes.Yellow, _CX, _CY, 20, 20)
                Case 4
                    _G.FillEllipse(Brushes.White, _CX, _CY, 20, 20)
                Case 5
                    _G.FillEllipse(Brushes.Violet, _CX, _CY, 20, 20)
                Case 6
                    _G.FillEllipse(Brushes.Tomato, _CX, _CY, 20, 20)
                Case 7
                    _G.FillEllipse(Brushes.Tan, _CX, _CY, 20, 20)
                Case 8
                    _G.FillEllipse(Brushes.SpringGreen, _CX, _CY, 20, 20)
                Case 9
                    _G.FillEllipse(Brushes.Red, _CX, _CY, 20, 20)
            End Select

        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds _LB_Task_Set from _TaskList, showing each task's start time and name, and adds a
    ''' trailing [新規设定]-style entry, [新規設定], as the last item. It then loads the first task for
    ''' editing when any task exists.
    ''' </summary>
    Public Sub _Make_TaskLB()
        Try
            Dim _Cnt As Integer
            _Form_Opt._LB_Task_Set.Items.Clear()
            _Form_Opt._TB_Title_Task.Text = ""
            If _TaskList.Count > 0 Then
                For _Cnt = 0 To _TaskList.Count - 1
                    ' _ST holds HHmmss as an integer. Dividing by 100 leaves HHmm, and the pattern
                    ' "00:00" places a literal colon, so 93000 becomes "(09:30) " before the name.
                    _Form_Opt._LB_Task_Set.Items.Add(CDbl(_TaskList(_Cnt)._ST / 100).ToString("(00:00) ") & _TaskList(_Cnt)._Name)
                Next
            Else
                _HoldTask = True
            End If
            ' The entry is added after all tasks, so task index n is still list index n.
            _Form_Opt._LB_Task_Set.Items.Add("[新規設定]")
            _Form_Opt._LB_Task_Set.Text = "[新規設定] "
            ' Sets _SelTask to 0 before calling _Set_Task_Item, which is left to load that task.
            If _TaskList.Count > 0 Then
                _SelTask = 0
                _Set_Task_Item()
            End If
            _HoldTask = False
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a new default task to _TaskList. It first rebuilds the list box with names only,
    ''' followed by a 新規設定 entry.
    ''' </summary>
    Public Sub _Add_New_Task_Item()
        Try
            Dim _Cnt As Integer
            ' The selection is read before Items.Clear, because clearing the items loses the
            ' selected index.
            _SelTask = _Form_Opt._LB_Task_Set.SelectedIndex
            _Form_Opt._LB_Task_Set.Items.Clear()
            For _Cnt = 0 To _TaskList.Count - 1
                _Form_Opt._LB_Task_Set.Items.Add(_TaskList(_Cnt)._Name)
            Next
            _Form_Opt._LB_Task_Set.Items.Add("新規設定")
            ' Assigning Nothing resets every field of the structure to its default before the
            ' fields are set one by one. The field assignments on the next lines would fail if
            ' _WkTaskStrct were a class.
            _WkTaskStrct = Nothing
            _WkTaskStrct._Enable = True
            ' The start time is the current hour and minute with seconds of 00. For example, 14:05
            ' gives "1405"&"00", which is 140500.
            _WkTaskStrct._ST = CInt(Now.ToString("HHmm") & "00")
            _WkTaskStrct._EnbDoW = False
            _WkTaskStrct._EnbDays = False
            _WkTaskStrct._EnbHoliDay = False
            _WkTaskStrct._EnbWeekDay = False
            _WkTaskStrct._EnbLastDay = False
            _WkTaskStrct._Act = 0
            _WkTaskStrct._ActData = ""
            _WkTaskStrct._Days = New List(Of Integer)
            _WkTaskStrct._DoW = New List(Of Integer)
            _WkTaskStrct._DoW_WeekNum = New List(Of Integer)
            _WkTaskStrct._Done = False
            _WkTaskStrct._Name = "タスク設定 " & (_TaskList.Count + 1).ToString
            ' Adding a structure stores a copy, so later changes to _WkTaskStrct do not reach the
            ' list entry. The list box was filled before this Add, so it does not yet show the new
            ' task.
            _TaskList.Add(_WkTaskStrct)

        Catch ex As Exception
            _LogOut(ex)

        End Try
    End Sub
End Module
