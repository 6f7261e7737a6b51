' Stand-in for the maker's OzUD up/down input control, which can't be had. A text box with +/-
' buttons for numbers, times (HHmmss) and dates (yyyyMMdd); for date and time types
' Value = IntDate + IntTime / 1,000,000. Values outside Minimum..Maximum set by code are kept;
' typing and the buttons keep numbers inside them. Typed text is taken on Enter or on leaving
' the box; with InsertMode off a typed digit overwrites the next digit.
Namespace OzUD
    Public Class ValueChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class DateTimeChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class OzUD
        Inherits UserControl

        Public Enum EnumInputType
            Normal
            Numeric
            Int
            IntegerInput
            SaveAllZero
            HHMM
            HourMinusSec
            [Date]
            DateTime
            NUMBER
        End Enum
        Public Enum ENumCulletPosOnEnter
            None
            Start
            All
            FirstPos
            [Default]
            LeftMost
            LEFT
        End Enum
        Public Enum ENumValueOnEnter
            None
            NoValueChange
            NoChange
            Save
            FirstPos
            [Default]
        End Enum

        Public Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)
        Public Event DateTimeChanged(ByVal sender As Object, ByVal e As DateTimeChangedEventArgs)

        Private ReadOnly _TB As New TextBox With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        Private ReadOnly _BAdd As New Button With {.Dock = DockStyle.Right, .Width = 16, .Text = "+", .FlatStyle = FlatStyle.Flat, .TabStop = False}
        Private ReadOnly _BSub As New Button With {.Dock = DockStyle.Right, .Width = 16, .Text = "-", .FlatStyle = FlatStyle.Flat, .TabStop = False}
        Private _Value As Decimal
        Private _InputType As EnumInputType

        Public Sub New()
            Controls.Add(_TB)
            Controls.Add(_BSub)
            Controls.Add(_BAdd)
            AddHandler _BAdd.Click, AddressOf StepUp
            AddHandler _BSub.Click, AddressOf StepDown
            AddHandler _TB.Leave, AddressOf ParseText
            AddHandler _TB.Enter, AddressOf CulletOnEnter
            AddHandler _TB.KeyPress, AddressOf _TB_KeyPress
            AddHandler _TB.KeyDown, AddressOf _TB_KeyDown
            ShowText()
        End Sub

        Private Sub StepUp()
            StepValue(1)
        End Sub

        Private Sub StepDown()
            StepValue(-1)
        End Sub

        Private Sub _TB_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            e.Handled = Overwrite(e.KeyChar)
        End Sub

        ' Up and Down step the value as the buttons do.
        Private Sub _TB_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Up Then
                StepValue(1)
                e.Handled = True
            ElseIf e.KeyCode = Keys.Down Then
                StepValue(-1)
                e.Handled = True
            End If
        End Sub

        Public Property CulletPositionOnEnter As ENumCulletPosOnEnter
        Public Property ValueOnEnter As ENumValueOnEnter
        Public Property Maximum As Decimal = 100
        Public Property Minimum As Decimal
        Public Property Increment As Decimal = 1
        Public Property Preset As Decimal
        Public Property DecimalPlaces As Integer
        Public Property PaddingZeroLength As Integer
        Public Property AutoIncrement As Boolean
        Public Property InsertMode As Boolean
        Public Property ThousandsSeparator As Boolean
        Public Property SelectionColor As Color

        Public Property AllowKeyInput As Boolean
            Get
                Return Not _TB.ReadOnly
            End Get
            Set(value As Boolean)
                _TB.ReadOnly = Not value
            End Set
        End Property
        Public Property AddButtonColor As Color
            Get
                Return _BAdd.BackColor
            End Get
            Set(value As Color)
                _BAdd.BackColor = value
            End Set
        End Property
        Public Property SubButtonColor As Color
            Get
                Return _BSub.BackColor
            End Get
            Set(value As Color)
                _BSub.BackColor = value
            End Set
        End Property
        Public Property TextAlign As HorizontalAlignment
            Get
                Return _TB.TextAlign
            End Get
            Set(value As HorizontalAlignment)
                _TB.TextAlign = value
            End Set
        End Property

        Public Property InputType As EnumInputType
            Get
                Return _InputType
            End Get
            Set(value As EnumInputType)
                _InputType = value
                ShowText()
            End Set
        End Property

        Public Property Value As Decimal
            Get
                Return _Value
            End Get
            Set(value As Decimal)
                If value = _Value Then
                    ShowText()
                    Exit Property
                End If
                _Value = value
                ShowText()
                RaiseEvent ValueChanged(Me, New ValueChangedEventArgs)
                If IsDateTime() Then RaiseEvent DateTimeChanged(Me, New DateTimeChangedEventArgs)
            End Set
        End Property

        ''' <summary>yyyyMMdd, the whole part of Value.</summary>
        Public Property IntDate As Integer
            Get
                Return CInt(Decimal.Truncate(_Value))
            End Get
            Set(value As Integer)
                Me.Value = value + IntTime / 1000000D
            End Set
        End Property

        ''' <summary>HHmmss, the six decimals of Value.</summary>
        Public Property IntTime As Integer
            Get
                Return CInt(Decimal.Round((_Value - Decimal.Truncate(_Value)) * 1000000D))
            End Get
            Set(value As Integer)
                Me.Value = IntDate + value / 1000000D
            End Set
        End Property

        Public ReadOnly Property Hour As Integer
            Get
                Return IntTime \ 10000
            End Get
        End Property

        Public ReadOnly Property Minute As Integer
            Get
                Return (IntTime \ 100) Mod 100
            End Get
        End Property

        Private Function IsDateTime() As Boolean
            Select Case _InputType
                Case EnumInputType.SaveAllZero, EnumInputType.HHMM, EnumInputType.HourMinusSec, EnumInputType.Date, EnumInputType.DateTime
                    Return True
            End Select
            Return False
        End Function

        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            _TB.BackColor = BackColor
            MyBase.OnBackColorChanged(e)
        End Sub

        Private Sub ShowText()
            Dim t As String = (IntTime \ 100).ToString("00\:00")
            Select Case _InputType
                Case EnumInputType.Date
                    _TB.Text = IntDate.ToString("0000/00/00")
                Case EnumInputType.DateTime
                    _TB.Text = IntDate.ToString("0000/00/00 ") & t
                Case EnumInputType.SaveAllZero, EnumInputType.HHMM
                    _TB.Text = t
                Case EnumInputType.HourMinusSec
                    _TB.Text = IntTime.ToString("00\:00\:00")
                Case Else
                    _TB.Text = _Value.ToString("F" & DecimalPlaces)
            End Select
            _TB.Modified = False
        End Sub

        Private Sub CulletOnEnter()
            Select Case CulletPositionOnEnter
                Case ENumCulletPosOnEnter.All
                    _TB.SelectAll()
                Case ENumCulletPosOnEnter.Start, ENumCulletPosOnEnter.FirstPos, ENumCulletPosOnEnter.LeftMost, ENumCulletPosOnEnter.LEFT
                    _TB.Select(0, 0)
            End Select
        End Sub

        ''' <summary>Overwrite mode (InsertMode off): the digit at or after the caret is replaced.</summary>
        Private Function Overwrite(ByVal c As Char) As Boolean
            If InsertMode OrElse Not Char.IsDigit(c) OrElse _TB.ReadOnly OrElse _TB.SelectionLength > 0 Then Return False
            Dim i As Integer = _TB.SelectionStart
            While i < _TB.Text.Length AndAlso Not Char.IsDigit(_TB.Text(i))
                i += 1
            End While
            If i >= _TB.Text.Length Then Return False
            _TB.Text = _TB.Text.Remove(i, 1).Insert(i, c)
            _TB.Select(i + 1, 0)
            _TB.Modified = True
            Return True
        End Function

        ''' <summary>The +/- buttons: Increment minutes for times, a day for dates, Increment for numbers.</summary>
        Private Sub StepValue(ByVal sign As Integer)
            Dim dt As Date
            ParseText()
            Select Case _InputType
                Case EnumInputType.Date, EnumInputType.DateTime, EnumInputType.SaveAllZero
                    If Not Date.TryParseExact(IntDate.ToString("00000000") & IntTime.ToString("000000"), "yyyyMMddHHmmss", Nothing, Globalization.DateTimeStyles.None, dt) Then Exit Sub
                    If _InputType = EnumInputType.SaveAllZero Then dt = dt.AddMinutes(sign * Increment) Else dt = dt.AddDays(sign)
                    Value = CInt(dt.ToString("yyyyMMdd")) + CInt(dt.ToString("HHmmss")) / 1000000D
                Case EnumInputType.HHMM, EnumInputType.HourMinusSec
                    Dim sec As Integer = ((Hour * 60 + Minute + sign * CInt(Increment)) * 60 + IntTime Mod 100 + 86400) Mod 86400
                    IntTime = (sec \ 3600) * 10000 + (sec \ 60 Mod 60) * 100 + sec Mod 60
                Case Else
                    Value = Math.Min(Maximum, Math.Max(Minimum, _Value + sign * Increment))
            End Select
            ' The buttons hand the keys back to the box, as an up/down control's arrows take no focus.
            _TB.Focus()
        End Sub

        ''' <summary>Typed text: digits of yyyyMMdd, HHmm(ss) or a number, as the input type reads.</summary>
        Private Sub ParseText()
            If Not _TB.Modified Then Exit Sub
            Dim d As String = ""
            For Each c As Char In _TB.Text
                If Char.IsDigit(c) Then d &= c
            Next
            Dim n As Decimal = -1
            Dim dt As Date
            Select Case _InputType
                Case EnumInputType.Date, EnumInputType.DateTime
                    If d.Length = 8 AndAlso Date.TryParseExact(d, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dt) Then IntDate = CInt(d)
                    If d.Length = 12 AndAlso Date.TryParseExact(d, "yyyyMMddHHmm", Nothing, Globalization.DateTimeStyles.None, dt) Then Value = CInt(d.Substring(0, 8)) + CInt(d.Substring(8)) / 10000D
                Case EnumInputType.SaveAllZero, EnumInputType.HHMM
                    If d.Length > 0 AndAlso d.Length <= 4 Then n = CInt(d)
                    If n >= 0 AndAlso n <= 2400 AndAlso n Mod 100 < 60 Then IntTime = CInt(n) * 100
                Case EnumInputType.HourMinusSec
                    If d.Length > 0 AndAlso d.Length <= 6 Then n = CInt(d.PadRight(6, "0"c))
                    If n >= 0 AndAlso n <= 240000 AndAlso n Mod 100 < 60 AndAlso n \ 100 Mod 100 < 60 Then IntTime = CInt(n)
                Case Else
                    If Decimal.TryParse(_TB.Text, n) Then Value = Math.Min(Maximum, Math.Max(Minimum, n))
            End Select
            ShowText()
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = Keys.Enter Then ParseText()
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class
End Namespace
