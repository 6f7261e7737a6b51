' Decides whether a scheduled task fires on a given day, converts between the integer time forms
' (HHMM, HHMMSS), minutes, angles and Date values, and maps mouse points on a circular dial to
' angles, times and schedule blocks. Point lookups go through _Pnt2Deg, then through _Deg2Min or
' the minute helpers, so the dial angle links screen coordinates to clock times. Many results
' depend on module state set elsewhere, such as _RqChase, _ChaseSplit, _DayMin, _SelDt and
' _AlignTime, so those must hold their values before any conversion runs. Most functions log
' exceptions through _LogOut and return a neutral value such as 0, False, Nothing or _NullDate
' instead of throwing.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Module Module1

#Region "共通変数"

#End Region

#Region "共通定数"
#End Region

#Region "共通API"
    Public Sub EndControlUpdate(ByVal control As System.Windows.Forms.Control)
        ' A wParam of 1 turns redrawing back on, but that alone does not repaint what changed
        ' while drawing was off, so Invalidate follows to queue a full repaint.
        SendMessage(New HandleRef(control, control.Handle), WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        control.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' 指定のコントロール取得
    ''' </summary>
    ''' <param name="_CtrlName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _GetCtrlA(ByVal _CtrlName As String) As Control
        Try
            ' Passing True searches nested containers of _Form_Graf as well; only the first match
            ' is returned, and no match falls through to Nothing.
            Dim _aCtrl As Control() = _Form_Graf.Controls.Find(_CtrlName, True)
            If _aCtrl.Length > 0 Then Return _aCtrl(0)
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return Nothing
    End Function

#Region "スケジューラ関連"
    ''' <summary>
    ''' 共有実行チェック
    ''' </summary>
    ''' <param name="_WkDt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _DtChk(ByVal _WkDt As Date, ByVal _WkTaskStrct As _TaskStrct) As Boolean
        ' The rules are ORed: the first enabled rule that matches returns True, and False comes
        ' back only when no enabled rule matches or an error is logged.
        Try
            Dim _Holiday As Boolean = False
            ' A day counts as working only when its weekday is in _WeekdayList and its eight-digit
            ' yyyyMMdd integer is absent from _HolidayList, so that list must hold dates in that
            ' numeric form.
            If _WeekdayList.Contains(_WkDt.DayOfWeek) AndAlso Not _HolidayList.Contains(CInt(_WkDt.ToString("yyyyMMdd"))) Then
            Else
                _Holiday = True
            End If
            'スケジュールが有効でない場合
            If Not _WkTaskStrct._Enable OrElse
                (Not _WkTaskStrct._EnbLastDay AndAlso Not _WkTaskStrct._EnbDoW AndAlso
                Not _WkTaskStrct._EnbDays AndAlso Not _WkTaskStrct._EnbHoliDay AndAlso
                Not _WkTaskStrct._EnbWeekDay AndAlso Not _WkTaskStrct._EnbLastDay) Then
                ' A disabled task, or one with no rule flags set, is treated as due on every day
                ' rather than on none.
                Return True
            End If
            '月末設定チェック
            If _WkTaskStrct._EnbLastDay Then
                ' Compares day numbers only, so the time of day on _WkDt does not matter.
                If _WkDt.Day = _LastDt(_WkDt).Day Then
                    Debug.WriteLine("LastDay")
                    Return True
                End If
            End If
            If _WkTaskStrct._EnbHoliDay AndAlso _Holiday Then
                Debug.WriteLine("Holiday")
                Return True
            End If
            If _WkTaskStrct._EnbWeekDay AndAlso Not _Holiday Then
                If _WkTaskStrct._Enb1stWeekDay Then
                    '指定日付の週始まりを取得
                    Dim dt1 As Date = _WkDt.AddDays(_StartOfWeek - _WkDt.DayOfWeek)
                    If dt1 > _WkDt Then dt1 = dt1.AddDays(-7)
                    Dim flg As Boolean = False
                    ' Scans the seven days of that week. Non-working days are skipped, and the
                    ' first working day found sets flg. So True comes back only when _WkDt itself
                    ' is the first working day of the week.
                    For i = 0 To 6
                        Dim dtx As Date = dt1.AddDays(i)
                        If _WeekdayList.Contains(dtx.DayOfWeek) AndAlso Not _HolidayList.Contains(CInt(dtx.ToString("yyyyMMdd"))) Then
                        Else
                            Continue For
                        End If
                        ' If the loop finishes without a match, control falls through to the day
                        ' and weekday rules below.
                        If Not flg AndAlso dtx = _WkDt Then
                            Debug.WriteLine("1st Weekday")
                            Return True
                        Else
                            flg = True
                        End If
                    Next
                Else
                    ' With the first-working-day option off, any working day matches.
                    Debug.WriteLine("Weekday")
                    Return True
                End If
            End If
            '指定の日
            If _WkTaskStrct._EnbDays Then
                ' _Days holds day-of-month numbers; a Nothing or empty list matches nothing even
                ' when the rule is enabled.
                If Not _WkTaskStrct._Days Is Nothing AndAlso _WkTaskStrct._Days.Count > 0 Then
                    For j = 0 To _WkTaskStrct._Days.Count - 1
                        If _WkTaskStrct._Days(j) = _WkDt.Day Then
                            Debug.WriteLine("Day")
                            Return True
                        End If
                    Next
                End If
            End If
            '指定の曜日
            If _WkTaskStrct._EnbDoW Then
                If Not _WkTaskStrct._DoW Is Nothing AndAlso _WkTaskStrct._DoW.Count > 0 Then
                    If Not _WkTaskStrct._DoW_WeekNum Is Nothing AndAlso _WkTaskStrct._DoW_WeekNum.Count > 0 Then
                        ' Gives the day of the month on which _WkDt's weekday first occurs; e.g. a
                        ' month starting on Thursday (4) with _WkDt a Tuesday (2) gives 2-4+1 =
                        ' -1, which becomes 6, so the first Tuesday is the 6th.
                        Dim _DoW_Fld As Integer = _WkDt.DayOfWeek - _TopDt(_WkDt).DayOfWeek + 1
                        Dim _DoW_Add As Integer = 0
                        If _DoW_Fld < 1 Then _DoW_Fld += 7
                        For j = 0 To _WkTaskStrct._DoW_WeekNum.Count - 1
                            ' Week number n moves that first occurrence forward by whole weeks:
                            ' week 2 of the example above is the 13th.
                            _DoW_Add = (_WkTaskStrct._DoW_WeekNum(j) - 1) * 7
                            For k = 0 To _WkTaskStrct._DoW.Count - 1
                                ' _DoW entries are 1-based with Sunday as 1, because DayOfWeek
                                ' counts from Sunday as 0.
                                If _WkTaskStrct._DoW(k) = _WkDt.DayOfWeek + 1 Then
                                    If _WkDt.Day = _DoW_Fld + _DoW_Add Then
                                        Debug.WriteLine("Day of Week")
                                        Return True
                                    End If
                                End If
                            Next
                        Next
                    Else
                        ' With no week numbers listed, every occurrence of a listed weekday in the
                        ' month matches.
                        For j = 0 To _WkTaskStrct._DoW.Count - 1
                            If _WkTaskStrct._DoW(j) = _WkDt.DayOfWeek + 1 Then
                                Debug.WriteLine("Day of Week")
                                Return True
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' 月末日取得
    ''' </summary>
    ''' <param name="_SelDt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _LastDt(ByVal _SelDt As Date) As Date
        Try
            ' Steps back Day-1 days to the 1st, adds one month, then goes back one day, so a
            ' leap-year February yields the 29th; the time of day carries through unchanged.
            Dim dt1 As Date = DateAdd(DateInterval.Day, _SelDt.Day * -1 + 1, _SelDt)
            Dim dt2 As Date = DateAdd(DateInterval.Month, 1, dt1)
            Return DateAdd(DateInterval.Day, -1, dt2)
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _NullDate
    End Function

    ''' <summary>
    ''' 月初日取得
    ''' </summary>
    ''' <param name="_SelDt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _TopDt(ByVal _SelDt As Date) As Date
        Try
            ' Same first step as _LastDt, keeping the time of day of _SelDt.
            Return DateAdd(DateInterval.Day, _SelDt.Day * -1 + 1, _SelDt)
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _NullDate
    End Function

    ''' <summary>
    ''' Parses an "HH:MM" string into the next time it occurs from now; e.g. "08:30" read at 09:00
    ''' gives 08:30 tomorrow.
    ''' </summary>
    Public Function _ChgTime(ByVal _SStrData As String) As Date
        Dim _StrHour, _StrMinute As String
        Dim _Hour, _Minute As Integer
        Dim _DtTm As Date

        Try
            _DtTm = _NullDate
            _SStrData = Trim(_SStrData)
            ' The string must be exactly five characters after trimming; the digits are then read
            ' from fixed positions 0-1 and 3-4, so "8:30" or a misplaced colon yields _NullDate.
            If _SStrData = "" OrElse _SStrData.Length <> 5 OrElse _SStrData.IndexOf(":") = -1 Then
                Return _DtTm
            End If
            _StrHour = _SStrData.Substring(0, 2)
            _StrMinute = _SStrData.Substring(3, 2)
            If IsNumeric(_StrHour) AndAlso IsNumeric(_StrMinute) Then
                _Hour = _StrHour
                _Minute = _StrMinute
            Else
                Return _DtTm
            End If
            ' Hours above 23 pass IsNumeric and roll into later days, so "25:00" lands at 01:00
            ' tomorrow.
            _DtTm = Today.AddHours(_Hour).AddMinutes(_Minute)
            If _DtTm < Now Then _DtTm = _DtTm.AddDays(1)
            Return _DtTm
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _NullDate
    End Function

    ''' <summary>
    ''' 指定範囲内のタスク抽出
    ''' </summary>
    ''' <param name="_TimeBase"></param>
    ''' <param name="_Mod1"></param>
    ''' <param name="_Mod2"></param>
    ''' <param name="_TimeChk"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _ChkRange(ByVal _TimeBase As Integer, ByVal _Mod1 As Integer,
                              ByVal _Mod2 As Integer, ByVal _TimeChk As Integer) As Boolean

        Try
            'チェース表示時の12時間分のタスク抽出範囲
            Dim _DtTimeS, _DtTimeE As Date
            If _RqChase Then
                _DtTimeS = Now.AddHours(_ChaseSplit * -1)
                _DtTimeE = Now.AddHours(12 - _ChaseSplit)
            End If
            ' Tests in minutes whether _TimeChk falls in the half-open window from _TimeBase+_Mod1
            ' to _TimeBase+_Mod2, where _Mod1 and _Mod2 are minute offsets.
            If _IntTimeS2Min(_TimeChk) >= _IntTimeS2Min(_TimeBase) + _Mod1 AndAlso _IntTimeS2Min(_TimeChk) < _IntTimeS2Min(_TimeBase) + _Mod2 Then
                Return True
            End If
            ' Retries with the check time a day later so windows crossing midnight still match:
            ' base 2330 with offsets 0 and 60 spans 1410-1470 minutes, and 0010 fails as 10 but
            ' matches as 2410, i.e. 1450.
            If _IntTimeS2Min(_TimeChk + 2400) >= _IntTimeS2Min(_TimeBase) + _Mod1 AndAlso _IntTimeS2Min(_TimeChk + 2400) < _IntTimeS2Min(_TimeBase) + _Mod2 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            _LogOut(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Works directly in HHMM numbers with a start-inclusive, end-exclusive window; adding 2400
    ''' shifts a value by exactly one day in this form.
    ''' </summary>
    Public Function _ChkRange(ByVal _Time1 As Integer, ByVal _Time2 As Integer, ByVal _TimeChk As Integer) As Boolean

        Try
            'チェース表示時の12時間分のタスク抽出範囲
            Dim _DtTimeS, _DtTimeE As Date
            If _RqChase Then
                _DtTimeS = Now.AddHours(_ChaseSplit * -1)
                _DtTimeE = Now.AddHours(12 - _ChaseSplit)
            End If
            ' A start later than the end means the window crosses midnight, so 2200-0200 becomes
            ' 2200-2600.
            If _Time1 > _Time2 Then _Time2 += 2400
            If _TimeChk >= _Time1 AndAlso _TimeChk < _Time2 Then
                Return True
            End If
            If _TimeChk >= _Time1 + 2400 AndAlso _TimeChk < _Time2 + 2400 Then
                Return True
            End If
            ' Shifted copies of the window a day later and earlier let a check time written either
            ' way match; 0100 against 2200-2600 fails the first two tests but fits -200 to 200
            ' here.
            If _TimeChk >= _Time1 - 2400 AndAlso _TimeChk < _Time2 - 2400 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            _LogOut(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reports whether a dial point falls after the end of one _Scd entry and before the start of a
    ''' later one; fewer than two entries always gives False.
    ''' </summary>
    Public Function _GapChk(ByVal _X As Integer, ByVal _Y As Integer) As Boolean
        Try
            If _Scd.Count < 2 Then Return False
            Dim _Deg = _Deg2Min(_Pnt2Deg(_X, _Y))
            Dim _Gap1 As Boolean
            Dim _Gap2 As Boolean
            ' The scan stops at the first entry that starts after the point, so only entries
            ' before it can set _Gap1, and the result depends on the order of _Scd.
            For _ScdX = 0 To _Scd.Count - 1
                If _IntTimeS2Min(_Scd(_ScdX)._TimeS2) < _Deg Then
                    _Gap1 = True
                End If
                If _IntTimeS2Min(_Scd(_ScdX)._TimeS1) > _Deg Then
                    _Gap2 = True
                    Exit For
                End If
            Next
            If _Gap1 AndAlso _Gap2 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            _LogOut(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 文字列時間の差異を求める
    ''' </summary>
    ''' <param name="_Time1"></param>
    ''' <param name="_Time2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _BitTime(ByVal _Time1 As String, ByVal _Time2 As String) As Integer
        ' Returns _Time2 minus _Time1 in minutes with no midnight wrap, so "10:00" and "09:30"
        ' give -30.
        Try
            Dim _Hour As Integer
            Dim _Min As Integer

            ' A string without a colon makes Substring throw, which is logged and yields 0, the
            ' same value as two equal times.
            _Hour = _Time1.Substring(0, _Time1.IndexOf(":"))
            _Min = _Time1.Substring(_Time1.IndexOf(":") + 1)

            Dim _TM As Integer = _Hour * 60 + _Min

            _Hour = _Time2.Substring(0, _Time2.IndexOf(":"))
            _Min = _Time2.Substring(_Time2.IndexOf(":") + 1)

            Dim _TM2 As Integer = _Hour * 60 + _Min

            Return _TM2 - _TM
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return 0
    End Function

#End Region

#Region "強制変換(変換・キャスト)"

    ''' <summary>
    ''' 整数型変換
    ''' </summary>
    ''' <param name="_Obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _ChgInt(ByVal _Obj As Object) As Integer
        ' The implicit conversions round Single and Double values and numeric strings to the
        ' nearest integer, ties to even (2.5 gives 2, 3.5 gives 4); out-of-range values throw, are
        ' logged and give 0.
        Try
            If Not _Obj Is Nothing Then
                If TypeOf _Obj Is String Then
                    If IsNumeric(_Obj) Then
                        Return _Obj
                    End If
                ElseIf TypeOf _Obj Is Single OrElse TypeOf _Obj Is Double OrElse TypeOf _Obj Is Int16 OrElse
                    TypeOf _Obj Is Int32 OrElse TypeOf _Obj Is Int64 Then
                    Return _Obj
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' 文字列型変換 COnvvert To String
    ''' </summary>
    ''' <param name="_Obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _ChgStr(ByVal _Obj As Object) As String
        Try
            ' Nothing gives an empty string; other values are converted with ToString and trimmed,
            ' so DBNull.Value also gives an empty string.
            If Not _Obj Is Nothing Then
                If TypeOf _Obj Is String Then
                    Return Trim(_Obj)
                End If
                Return Trim(_Obj.ToString)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' ブール型変換
    ''' </summary>
    ''' <param name="_Obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _ChgBool(ByVal _Obj As Object) As Boolean
        Try
            If Not _Obj Is Nothing Then
                ' Only a boxed Boolean passes through; strings such as "True" and numbers such as
                ' 1 give False.
                If TypeOf _Obj Is Boolean Then
                    Return _Obj
                End If
                Return False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return False
    End Function

#End Region

#Region "座標、位置情報変換"

#Region "スケジューラ座標系変換"

    ''' <summary>
    ''' Maps a dial point to an HHMM time: the angle becomes minutes, then HHMM, then is shifted for
    ''' the chase view and snapped to _AlignTime.
    ''' </summary>
    Public Function _Pnt2IntTimeS(ByVal _X As Integer, ByVal _Y As Integer) As Integer
        Try
            Dim _Deg, _Min, _Time, _Hour, _Mod As Integer
            Dim _DtTimeS, _DtTimeE As Date

            'チェース表示時の12時間分のタスク抽出範囲
            If _RqChase Then
                _DtTimeS = Now.AddHours(_ChaseSplit * -1)
                _DtTimeE = Now.AddHours(12 - _ChaseSplit)
            End If

            _Deg = _Pnt2Deg(_X, _Y)

            'チェース表示時は 24H/12H となる為
            If _RqChase Then _Deg = _Deg \ 2

            ' With _DayMin 1440, an angle of 90 becomes 360 minutes and then 0600; Int drops any
            ' fractional minute.
            _Min = Int((_Deg * _DayMin) / 360)
            _Time = _Min2IntTimeS(_Min)


            ' The 12-hour dial yields 0000-1159, so 1200 is added when the time belongs to the
            ' later half of the window that opens at _DtTimeS.
            If _RqChase Then
                'チェース表示時は開始時刻に合わせて12Hシフトを考慮して時間を調整する
                If _DtTimeS.Hour < 12 Then
                    '000:00～11:59 から始まる場合
                    If _Time \ 100 < _DtTimeS.Hour Mod 12 Then
                        ' E.g. a window opening at hour 9 turns a dial reading of 0300 into 1500.
                        _Time += 1200
                    End If
                Else
                    '12:00～23:59から始まる場合
                    If _Time \ 100 >= _DtTimeS.Hour Mod 12 Then
                        ' E.g. a window opening at hour 15 (3 after Mod 12) turns 0500 into 1700,
                        ' while 0100 stays as the small hours after midnight.
                        _Time += 1200
                    End If
                End If
            End If

            If _AlignTime <> 0 Then
                _Hour = Int(_Time / 100)
                _Mod = _Time Mod 100
                ' A nonzero remainder counts as True, and minutes are rounded down to a multiple
                ' of _AlignTime, so 1437 with 15 becomes 1430.
                If _Mod Mod _AlignTime Then
                    _Time = _Hour * 100 + _Mod - (_Mod Mod _AlignTime)
                End If
            End If
            Return _Time
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns the clockwise angle in degrees from straight up around the point (_Gx + _R, _GY +
    ''' _R), with screen Y growing downward.
    ''' </summary>
    Public Function _Pnt2Deg(ByVal _X As Integer, ByVal _Y As Integer) As Integer
        Try
            Dim _Deg As Integer = 0
            Dim _Tan As Double

            ' Points on the vertical or horizontal line through the reference point are answered
            ' directly, which avoids dividing by zero below; the reference point itself returns 0.
            If _X = _Gx + _R Then
                If _Y < _GY + _R Then
                    Return 0
                Else
                    Return 180
                End If
            End If
            If _Y = _GY + _R Then
                If _X < _Gx + _R Then
                    Return 270
                Else
                    Return 90
                End If
            End If

            ' Atan of the absolute slope gives the angle from the horizontal, between 0 and 90
            ' degrees.
            _Tan = Math.Abs((_GY + _R - _Y) / (_X - (_Gx + _R)))
            ' Storing the Double in an Integer rounds to the nearest degree.
            _Deg = Math.Atan(_Tan) * 180 / Math.PI

            ' Quadrant folding: right and below gives 90+a, right and above 90-a, left and below
            ' 270-a, left and above 270+a; a point up and right at 45 degrees gives 90-45 = 45.
            If _X > _Gx + _R Then
                If _Y > _GY + _R Then
                    'I
                    _Deg += 90
                Else
                    'IV
                    _Deg = 90 - _Deg
                End If
            Else
                If _Y > _GY + _R Then
                    'II
                    _Deg = 270 - _Deg
                Else
                    'III
                    _Deg += 270
                End If
            End If
            Return _Deg
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns the index of the first schedule entry whose pie slice on the dial contains the
    ''' point, or -1 when none does or an error is logged.
    ''' </summary>
    Public Function _Pnt2Block(ByVal _X As Integer, ByVal _Y As Integer) As Integer
        Try
            Dim _TimeMod As Integer() = Nothing
            Dim _Time1, _Time2 As Integer
            Dim _StDeg5, _StDeg6 As Integer
            Dim _SwpDeg As Integer

            Using gp As New System.Drawing.Drawing2D.GraphicsPath
                gp.StartFigure()
                For _SelTask = 0 To _ScdCnt - 1
                    _TimeMod = _BlockTimeMod(_Scd(_SelTask))
                    ' Entries for which _BlockTimeMod gives Nothing are skipped and add nothing to
                    ' the path.
                    If Not _TimeMod Is Nothing Then
                        _Time1 = _TimeMod(0)
                        _Time2 = _TimeMod(1)
                        ' Subtracting 90 aligns dial angles, which start at 12 o'clock, with GDI+
                        ' pie angles, which start at 3 o'clock.
                        _StDeg5 = _Min2Deg(_IntTimeS2Min(_Time1)) - 90
                        _StDeg6 = _Min2Deg(_IntTimeS2Min(_Time2)) - 90

                        '開始角度から終了角度の差異を求め加算
                        _SwpDeg = _StDeg6 - _StDeg5
                        ' A block crossing midnight gives a negative sweep: 2300 to 0100 is 255 to
                        ' -75, a sweep of -330 that becomes 30.
                        If _SwpDeg < 0 Then _SwpDeg += 360
                        gp.AddPie(_Gx, _GY, _R * 2, _R * 2, _StDeg5, _SwpDeg)
                        ' Any slice containing the point ends the loop at once, so earlier slices
                        ' in the shared path never hold the point by the time a later one is
                        ' tested.
                        If gp.IsVisible(New Point(_X, _Y)) Then
                            Return _SelTask
                        End If
                    End If
                Next
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return -1
    End Function

#End Region

#Region "タイムオブジェクト、DateTime変換"
    ''' <summary>
    ''' IntTime6型を指定年月日の日時に変換
    ''' </summary>
    ''' <param name="_SrcTim6"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _IntTimeL2Dt(ByVal _SrcTim6 As Integer) As Date
        Try
            Dim _Hour, _Minute, _Second As Integer
            ' Splits HHMMSS by place value, so 143005 gives 14, 30 and 5, which are added to
            ' _SelDt as it stands; a time part already in _SelDt shifts the result.
            _Hour = _SrcTim6 \ 10000
            _Minute = (_SrcTim6 Mod 10000) \ 100
            _Second = _SrcTim6 Mod 100
            Return _SelDt.AddHours(_Hour).AddMinutes(_Minute).AddSeconds(_Second)
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _NullDate
    End Function

    ''' <summary>
    ''' Same split as the single-argument version, applied to a caller-supplied date instead of
    ''' _SelDt.
    ''' </summary>
    Public Function _IntTimeL2Dt(ByVal _SrcDt As Date, ByVal _SrcTim6 As Integer) As Date
        Try
            Dim _Hour, _Minute, _Second As Integer
            _Hour = _SrcTim6 \ 10000
            _Minute = (_SrcTim6 Mod 10000) \ 100
            _Second = _SrcTim6 Mod 100
            Return _SrcDt.AddHours(_Hour).AddMinutes(_Minute).AddSeconds(_Second)
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _NullDate
    End Function

    ''' <summary>
    ''' DateTimeをIntTime6型に変換
    ''' </summary>
    ''' <param name="_DtTm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _Dt2IntTimeL(ByVal _DtTm As Date) As Integer
        Try
            ' Inverse of _IntTimeL2Dt: 14:30:05 gives 143005, and the date is dropped.
            Return _DtTm.Hour * 10000 + _DtTm.Minute * 100 + _DtTm.Second
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' DateTimeを24Hの分へ
    ''' </summary>
    ''' <param name="_DtTm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _DtTm2Min(ByVal _DtTm As Date) As Integer
        ' Minutes since midnight with seconds dropped; 14:30 gives 870.
        Return _DtTm.Hour * 60 + _DtTm.Minute
    End Function

    ''' <summary>
    ''' IntTimeS(時分)を分へ変換
    ''' </summary>
    ''' <param name="_IntTime"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _IntTimeS2Min(ByVal _IntTime As Integer) As Integer
        ' 1430 gives 870; values past 2400 are accepted, so 2410 gives 1450, which the range
        ' checks rely on.
        Return (_IntTime \ 100) * 60 + _IntTime Mod 100
    End Function

    ''' <summary>
    ''' 分をIntTimeS(時分)に変換
    ''' 000-2400の値
    ''' </summary>
    ''' <param name="_Min"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _Min2IntTimeS(ByVal _Min As Integer) As Integer
        ' 870 gives 1430; minutes are not wrapped at a day, so 1450 gives 2410.
        Return (_Min \ 60) * 100 + _Min Mod 60
    End Function

    ''' <summary>
    ''' 分を変換する場合は、必ず24H値に変換してから行う
    ''' </summary>
    ''' <param name="_Min"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _Min2Deg(ByVal _Min As Integer) As Integer
        '24H-360°
        If _DayMin = Nothing Then _DayMin = (24 * 60)
        ' The line above also sets _DayMin to 1440 when it is 0, a change _Deg2Min and
        ' _Pnt2IntTimeS then see; in chase mode angles double, so 360 minutes give 180 and both
        ' 03:00 and 15:00 give 90.
        If _RqChase Then
            '12H-720°
            Return CInt((_Min * 360) / _DayMin) * 2 Mod 360
        End If
        Return CInt((_Min * 360) / _DayMin)
    End Function

    Public Function _Deg2Min(ByVal _Deg As Integer) As Integer
        ' With _DayMin 1440, 90 degrees give 360 minutes; the Double result is rounded when
        ' returned as an Integer.
        Return _Deg * _DayMin / 360
    End Function

#End Region

#Region "その他変換"

    ''' <summary>
    ''' 文字列日時をDateTime型に変換
    ''' </summary>
    ''' <param name="_Str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _Str2DtTm(ByVal _Str As String) As Date
        Try
            ' Expects the date in the first ten characters, the hour at positions 11-12 and the
            ' minute at 14-15; anything after that, such as seconds, is ignored.
            If _Str = "" OrElse _Str.Length < 15 Then
                Return _NullDate
            End If
            Return DateValue(_Str.Substring(0, 10)).AddHours(CInt(_Str.Substring(11, 2))).AddMinutes(CInt(_Str.Substring(14, 2)))
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _NullDate
    End Function

    ''' <summary>
    ''' UDオブジェクトをDateTime型に変換
    ''' </summary>
    ''' <param name="_UD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _UD2DtTm(ByVal _UD As OzUD.OzUD) As Date
        Dim _WkDt As Date
        Try
            If _UD Is Nothing Then
                Return _NullDate
            End If
            Dim _dt As Integer = _UD.IntDate
            ' IntDate is read as a yyyyMMdd integer and the custom format inserts slashes to make
            ' a string that DateValue can parse.
            _WkDt = DateValue(_dt.ToString("0000/00/00"))
            '旧DB(Ver5以下)で選択日付と異なる日付のデーター以外はそのまま日時を返す
            If Not (_DBVer <= 5 AndAlso _WkDt <> _SelDt) Then
                Return _WkDt.AddHours(_UD.Hour).AddMinutes(_UD.Minute)
            End If
            If _WkDt < _SelDt Then
                Return _SelDt
            End If
            Return _SelDt.AddDays(1)
        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _NullDate
    End Function

    ''' <summary>
    ''' Returns a two-element array: element 0 is the text and element 1 its reading in hiragana,
    ''' taken from an explicit "text|reading" form or produced by JPReverseConv.
    ''' </summary>
    Public Function _GetKana(ByVal _Src As String) As String()
        Dim _Kana(1) As String
        Try
            _Kana(0) = ""
            _Kana(1) = ""

            ' A Nothing argument also compares equal to "" in Visual Basic, so it returns the two
            ' empty strings.
            If _Src = "" Then Return _Kana

            _Src = Trim(_Src)

            If _Src.IndexOf("|") > -1 Then
                ' "|x" uses x for both elements, "a|b" gives a and b, and "a|" drops the bar and
                ' converts a to get the reading.
                If _Src.StartsWith("|") Then
                    _Kana(0) = _Src.Substring(1)
                    _Kana(1) = _Kana(0)
                Else
                    _Kana(0) = Trim(_Src.Substring(0, _Src.IndexOf("|")))
                    If _Src.EndsWith("|") Then
                        _Kana(1) = JPReverseConv.Main(_Src.Substring(0, _Src.Length - 1))
                    Else
                        _Kana(1) = _Src.Substring(_Src.IndexOf("|") + 1)
                    End If
                End If
            Else
                _Kana(0) = _Src
                _Kana(1) = JPReverseConv.Main(_Src)
            End If

            If _Kana(1) <> "" Then
                ' Converts any katakana in the reading to hiragana so both explicit and converted
                ' readings share one script.
                _Kana(1) = StrConv(_Kana(1), VbStrConv.Hiragana, 0)
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
        Return _Kana
    End Function

    ''' <summary>
    ''' パス文字列の確認
    ''' </summary>
    ''' <param name="_Path"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _PathValid(ByVal _Path As String) As Boolean
        Try
            ' GetFullPath throws on a malformed or empty path, which lands in the empty Catch and
            ' gives False; a well-formed path gives True only if a file exists there, and
            ' directories give False.
            IO.Path.GetFullPath(_Path)
            If File.Exists(_Path) Then
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
#End Region

#End Region

End Module
