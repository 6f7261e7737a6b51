' Declares shared helpers and data types for Module1. The types are task records that sort by
' action code and start time, a helper that gets kana readings through the Japanese IME's COM
' interface, two enums of action codes with short and long labels, and plain record structures. A
' log writer replaces a single file on each call. ComboBoxEx turns strings of the form
' "number,text" into _AR objects. It then binds them so that each entry shows its text and returns
' its number as the selected value.
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.SQLite
Imports System.Text
Imports System.Runtime.InteropServices

Imports System.Drawing.Printing
Imports Drawing = System.Drawing

Partial Module Module1

    '-------------------------------------------------------------------
    '　機能：実行状況等をファイルに書き込む
    '-------------------------------------------------------------------
    Sub _LogOut(ByVal _Txt As String)
        ' Any failure while writing is swallowed, so logging can never interrupt the caller.
        Try
            ' Passing False as the append flag overwrites the file, so log.txt only ever holds the
            ' latest entry. Code page 932 writes it as Shift-JIS.
            Using _Sw As New System.IO.StreamWriter(_MyPath & "\log.txt", False, System.Text.Encoding.GetEncoding(932))
                _Sw.WriteLine(Now.ToString)
                _Sw.WriteLine(_Txt)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Structure _TaskStrct
        Implements IComparable

        Dim _Name As String                         '名称
        Dim _Enable As Boolean                      '有効・無効
        Dim _ST As Integer                          '開始時刻
        Dim _EnbLastDay As Boolean                  '有効・無効
        Dim _EnbHoliDay As Boolean                  '有効・無効
        Dim _EnbWeekDay As Boolean                  '有効・無効
        Dim _Enb1stWeekDay As Boolean               '有効・無効
        Dim _EnbDoW As Boolean                      '有効・無効
        Dim _DoW As List(Of Integer)                '曜日
        Dim _DoW_WeekNum As List(Of Integer)        '週数（第ｎ）
        Dim _EnbDays As Boolean                     '有効・無効
        Dim _Days As List(Of Integer)               '日にち
        Dim _Act As Integer                         '処理種別
        Dim _ActData As String                     '処理データ
        Dim _Done As Boolean                        '処理済み(未使用)

        ''' <summary>
        ''' Sorting a List of tasks with this method puts tasks with the same action code together,
        ''' ordered within each group by start time.
        ''' </summary>
        Public Function CompareTo(ByVal _obj As Object) As Integer Implements IComparable.CompareTo
            ' If the argument is not a _TaskStrct, the cast throws and the catch returns 0, so
            ' that object compares as equal.
            Try
                Dim _Obj2 As _TaskStrct = DirectCast(_obj, _TaskStrct)
                ' Tasks are ordered by action code, then by start time.
                Dim _Ret As Integer = _Act.CompareTo(_Obj2._Act)
                If _Ret = 0 Then
                    ' For example, two tasks with _Act 3 and _ST 900 and 800 give 1, so the 800
                    ' task sorts first. With _Act 1 and 2, the result is -1 regardless of start
                    ' time.
                    _Ret = _ST.CompareTo(_Obj2._ST)
                End If
                Return _Ret
            Catch ex As Exception
            End Try
            Return 0
        End Function

    End Structure

    '漢字→かな
    Class JPReverseConv

        ''' <summary>
        ''' Returns the phonetic reading of the whole input string, obtained through a fresh IME COM
        ''' object on every call.
        ''' </summary>
        Shared Function Main(ByVal args As String) As String

            ' COM インスタンス生成 ()
            Dim _obj = Activator.CreateInstance(Type.GetTypeFromProgID("MSIME.Japan"))

            ' IFELanguage として QueryInterface する
            Dim ife As IFELanguage = TryCast(_obj, IFELanguage)

            ' 初期化
            ife.Open()

            ' 読みと文字列 ()
            Dim result As String = ife.GetPhonetic(args, 1, -1)

            ' 終了
            ife.Close()
            Return result

        End Function

        ''' <summary>
        ''' With an IUnknown-based COM interface, members map to vtable slots by declaration order.
        ''' The placeholder subs keep GetPhonetic and the other methods at their required positions,
        ''' so adding, removing or reordering members would call the wrong slots.
        ''' </summary>
        <ComImport(), Guid("019F7152-E6DB-11D0-83C3-00C04FDDB82E"),
        InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
        Private Interface IFELanguage
            Sub Open()
            Sub Close()
            Sub Dummy5()
            Sub Dummy6()
            ''' <summary>
            ''' The start position is 1-based, and a length of -1 reads to the end of the string.
            ''' </summary>
            Function GetPhonetic(<MarshalAs(UnmanagedType.BStr)> ByVal str As String, ByVal start As Integer, ByVal length As Integer) As <MarshalAs(UnmanagedType.BStr)> String
            Sub Dummy8()
        End Interface

    End Class

    Public Enum WallpaperLocation
        Center = 0
        Fill = 1
        Stretch = 2
    End Enum

    '処理種別
    Enum _ActS
        無 = 0
        アラーム = 9
        ''' <summary>
        ''' This enum uses the same numeric codes as _ActL. Both 表示 and メール equal 3, so converting 3
        ''' back to a name yields only one of them.
        ''' </summary>
        [表示] = 3
        [予告] = 6
        MP3 = 1
        [実行] = 2
        メール = 3
        スリープ = 7
        スリープ2 = 8
        再起動 = 5
        電源断 = 4
    End Enum
    'IDS_Act
    Enum _ActL
        何もしない = 0
        アラーム = 9
        メッセージ = 3
        予告 = 6
        ''' <summary>
        ''' Each value here matches the code of the corresponding short name in _ActS, so one stored
        ''' integer can be shown with either label set.
        ''' </summary>
        MP3再生 = 1
        ファイル実行 = 2
        スリープ = 7
        スリープ_復帰 = 8
        再起動 = 5
        シャットダウン = 4
    End Enum

    Structure PrintMargin
        Public Top As Integer
        Public Left As Integer
        Public Right As Integer
        Public Bottom As Integer
        Public PaperWidth As Integer
        Public PaperHeight As Integer
    End Structure

    Structure _PntStrct
        Dim _Opt As String
        Dim _Pnt As Point
        Dim _Ctrl As Boolean
    End Structure

    ''' <summary>
    ''' Delegates that take a single integer or string argument.
    ''' </summary>
    Delegate Sub _DlgInt(ByVal _Int As Integer)
    Delegate Sub _DlgStr(ByVal _Str As String)


    Structure _ScdStrct
        Dim _TimeS1 As Integer          'スケジュール開始時間（文字時間）
        Dim _TimeS1Chk As Integer
        Dim _TimeS2 As Integer          'スケジュール開始時間（文字時間）
        Dim _ScdID As Integer           ' ID
        Dim _DtTm1 As Date              '開始値
        Dim _DtTm2 As Date              '終了値
        Dim _Item As Integer            '項目
        Dim _BgnScd As Integer          '開始時
        Dim _EndScd As Integer          '終了時
        Dim _ActData1 As String         '処理データ1
        Dim _ActData2 As String         '処理データ2
        Dim _NoticeTime As Integer      '予告時間
        Dim _Comment As String          'コメント
        Dim _SubData As String          'サブデータ
        Dim _Img As Boolean             '画像
        Dim _Rct As Rectangle           '位置
        Dim _Done As Boolean            '処理済み(未使用)

    End Structure

    Structure _ItemStrct
        Dim _ItemEnb As Boolean
        Dim _ItemCd As Integer
        Dim _ItemName As String
        Dim _ItemBCol As String
        Dim _ItemFCol As String
        Dim _ItemYomi As String
        Dim _ItemBtn As Integer
        Dim _ItemSub As Integer
        Dim _ItemSubTxt As String
    End Structure


    Structure _MemoStrct
        Public _RqsDt As DateTime
        Public _MemoID As Integer
        Public _StartDt As DateTime
        Public _EndDt As DateTime
        Public _MemoNo As Integer
        Public _Memo As String
        Public _MemoData As String
    End Structure


    Structure _TmpltStrct
        Public _TmpltDt As DateTime
        Public _TmpltNo As Integer
        Public _TmpltDft As Boolean
        Public _TmpltName As String
    End Structure

    Structure _ShtDwnItemStrc
        Dim _ShtDwnTimeH As Integer
        Dim _ShtDwnTimeM As Integer
        Dim _OvrRid As Boolean
        Dim _DwnType As Integer
        Dim _Yobi As Boolean
        Dim _Y1 As Boolean
        Dim _Y2 As Boolean
        Dim _Y3 As Boolean
        Dim _Y4 As Boolean
        Dim _Y5 As Boolean
        Dim _Y6 As Boolean
        Dim _Y7 As Boolean
    End Structure


End Module
Class ComboBoxEx : Inherits ComboBox

    Private _Args() As Object

    ''' <summary>
    ''' The combo box starts unbound, and AddRange binds it later.
    ''' </summary>
    Sub New()
        MyBase.New()
        DataSource = Nothing
    End Sub

    ''' <summary>
    ''' An empty array leaves the existing items and binding untouched.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal Args() As Object)
        Dim _ARlist As New ArrayList
        If Args.Length > 0 Then
            _ARlist.Clear()
            Dim _Txt As String
            Dim _Cap As String
            Dim _Idx As Integer
            Dim _Tmp As String
            For i As Integer = 0 To Args.Length - 1
                _Tmp = Args(i).ToString
                ' Only the text before the first comma is tested, and only if it is numeric does
                ' it become the value. For example, {"5,Apple","Banana","x,y"} yields (5,"Apple"),
                ' (1,"Banana") and (2,"x,y").
                If _Tmp.IndexOf(",") > -1 Then
                    _Cap = _Tmp.Substring(0, _Tmp.IndexOf(","))
                    If IsNumeric(_Cap) Then
                        _Txt = _Tmp.Substring(_Tmp.IndexOf(",") + 1)
                        _Idx = CInt(_Cap)
                    Else
                        _Cap = ""
                        _Txt = _Tmp
                        ' Without a numeric prefix, the value is the item's position in Args, so
                        ' mixed input can produce duplicate values.
                        _Idx = i
                    End If
                Else
                    _Cap = ""
                    _Txt = _Tmp
                    _Idx = i
                End If
                _ARlist.Add(New _AR(_Idx, _Txt))
            Next
            ' These strings must match the property names of _AR. DisplayMember and ValueMember
            ' are set before DataSource, so the binding uses them as soon as the list is attached.
            MyBase.DisplayMember = "Text"
            MyBase.ValueMember = "Index"
            DataSource = _ARlist
        End If
    End Sub

End Class

''' <summary>
''' Each instance is one bound combo box entry: Index supplies the selected value and Text the
''' displayed caption.
''' </summary>
Class _AR
    Private _Idx As Integer
    Private _Txt As String
    Public Sub New(ByVal idx As Integer, ByVal txt As String)
        _Idx = idx
        _Txt = txt
    End Sub
    Public Property Index As Integer
        Get
            Return _Idx
        End Get
        Set(ByVal value As Integer)
            _Idx = value
        End Set
    End Property
    Public Property Text As String
        Get
            Return _Txt
        End Get
        Set(ByVal value As String)
            _Txt = value
        End Set
    End Property
End Class
