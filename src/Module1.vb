' Holds the program's application-wide state as public module fields: counters, mode flags,
' selection indexes, drawing and print objects, data-binding objects, and lists of records built
' from the module's structure types. It also creates one shared instance of each screen form, so
' every part of the program reaches the same window through these fields. It declares the native
' entry points the program calls into: GDI, winmm audio volume, kernel32 waitable timers and
' waits, user32 messages and system parameters, the C runtime floating-point control word, and the
' AquesTalkDa library. The only code with logic is the waveOutSetVolume wrapper, which converts a
' Long volume into the signed 32-bit value the native call takes.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.IO.Path
Imports System.Data.Sql
Imports IWshRuntimeLibrary
Imports System.Reflection
Imports System.Data.Odbc
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Text
Imports WMPLib
Imports OzSPI
Imports System.Data.SQLite

Partial Module Module1

    ' SQLite
    Public _WkDA As SQLiteDataAdapter
    Public _DS1 As DataSet

    ''' <summary>
    ''' Upper bound 19, so each of these four arrays has 20 slots, indexed 0 to 19.
    ''' </summary>
    Public _CaseCnt(19) As Integer
    Public _CaseTime(19) As Integer
    Public _YesCnt(19) As Integer
    Public _NoCnt(19) As Integer

    ''' <summary>
    ''' Same 20-slot size as the arrays above.
    ''' </summary>
    Public _IntCaseCnt(19) As Integer
    Public _IntValCnt(19) As Integer

    ''' <summary>
    ''' Declared with upper bound 0, so it starts with exactly one slot.
    ''' </summary>
    Public _SchPath(0) As String
    Public _MP3List As New List(Of String)
    Public _SPIEnb As Boolean

    Public _SPIExtList As New List(Of String)
    Public _SPI As OzSPI.OzSpi
    Public _ExtList As New List(Of String)
    Public _ImgList As New List(Of String)
    Public _UseComment As New List(Of String)
    Public _UseMemo As New List(Of String)
    Public _ColList As New List(Of String)

    Public _HolidayList As New List(Of Integer)
    Public _HolidayNameList As New List(Of String)
    Public _WeekdayList As New List(Of Integer)
    Public _SpecialDayList As New List(Of Integer)
    Public _SpecialDayStatusList As New List(Of Integer)
    Public _SpecialDayNameList As New List(Of String)

    Public _VerStr As String

    ''' <summary>
    ''' Twenty slots (0 to 19), matching the size of the counter arrays.
    ''' </summary>
    Public _ItemIcon(19) As Bitmap

    Public _WkTaskStrct As _TaskStrct

    Public _BrshL As New List(Of SolidBrush)
    Public _BrshL2 As New List(Of SolidBrush)
    Public _PPSize As New List(Of PaperSize)

    ''' <summary>
    ''' Never assigned in this module, so it starts as the default Date value, Date.MinValue.
    ''' </summary>
    Public _NullDate As Date

    ''' <summary>
    ''' Queue(Of T) does no locking of its own.
    ''' </summary>
    Public _Q_Pnt As New Queue(Of _PntStrct)
    ''' <summary>
    ''' These three are plain objects with no data, usable only as SyncLock targets.
    ''' </summary>
    Public _LockObj As New Object
    Public _LockSleep1 As New Object
    Public _LockSleep2 As New Object

    ' Screen Forms
    Public _Form_Base As New Form_Base
    Public _Form_Graf As New Form_Graf
    Public _Form_Cal As New Form_Cal
    Public _Form_List As New Form_List
    Public _Form_Opt As New Form_Opt
    Public _Form_Pic As New Form_Pic
    Public _Form_Prt As New Form_Prt
    Public _Form_Srch As New Form_Srch
    Public _Form_Memo As New Form_Memo
    Public _Form_Tmplt As New Form_Tmplt
    Public _Form_Cmnt As New Form_Cmnt
    Public _Form_Sub_Text As New Form_Sub_Text
    Public _Form_Sub_Num As New Form_Sub_Num
    Public _Form_Sub_Bool As New Form_Sub_Bool
    Public _Form_Msg As New Form_Msg
    Public _Form_Down As New Form_Down

    ''' <summary>
    ''' Uses Japanese era-based years rather than Gregorian year numbers.
    ''' </summary>
    Public _JCalendar As New JapaneseCalendar
    ''' <summary>
    ''' Created from the COM Windows Script Host object model.
    ''' </summary>
    Public _Shell As New WshShell

    Public _CalHdrBCol As Color
    Public _CalHdrFCol As Color

    Public _PrvSelBtn As RadioButton
    Public _CurSelBtn As RadioButton

    Public _WMP_MP3 As WindowsMediaPlayer
    Public _WMP_Notice As WindowsMediaPlayer
    Public _WMP_Alarm As WindowsMediaPlayer
    ''' <summary>
    ''' A new ColorMatrix starts as the identity matrix, so images drawn through it are unchanged
    ''' until its elements are set. The ImageAttributes starts with no color adjustment attached.
    ''' </summary>
    Public _CM As New ColorMatrix()
    Public _IA As New ImageAttributes()

    Public _ScdCnt As Integer
    Public _ImgCnt As Integer
    Public _PrtCnt As Integer
    Public _MemoCnt As Integer
    Public _TmpltCnt, _TtlCnt As Integer
    Public _WordCnt As Integer
    Public _SelIdx As Integer
    Public _SelItemCd As Integer
    Public _SelImgIdx As Integer
    Public _ModBlkIdx1, _ModBlkIdx2 As Integer
    Public _OrgIdx As Integer
    Public _SelTmpltIdx As Integer
    Public _DayMin As Integer
    Public _CurZn As Integer
    Public _PrvZn As Integer
    Public _CurPos As Integer
    Public _CurIntTimeS As Integer
    Public _PlayTime As Integer
    Public _AlmTime As Integer
    Public _Volume As Integer
    Public _PrvMon As Integer
    Public _PrvYear As Integer
    Public _WarnTime As Integer
    Public _LocX As Integer
    Public _LocY As Integer
    Public _MgnR As Integer
    Public _MgnL As Integer
    Public _MgnT As Integer
    Public _MgnB As Integer
    Public _WidMM As Integer
    Public _HeiMM As Integer
    Public _Brnk As Integer
    Public _ModBlkSide As Integer
    Public _StartDeg As Integer
    Public _CurLin As Integer
    Public _CurPag As Integer
    Public _TtlTime As Integer
    Public _CpyRq As Integer
    Public _CpyRqTime As Integer
    Public _AutoDownTime As Integer
    Public _AutoDownMode As Integer
    Public _SelShtDwnItem As Integer
    Public _MixTime As Integer
    Public _AlignTime As Integer
    ''' <summary>
    ''' Declared without a size, so it is Nothing until something assigns an array.
    ''' </summary>
    Public _WpCd() As Integer
    Public _VoiceVol As Integer
    Public _SelTask As Integer
    Public _SelTmplt As Integer
    Public _Gx As Integer
    Public _GY As Integer
    Public _R As Integer
    Public _ChaseSplit As Integer
    Public _Alpha As Integer
    Public _StartOfWeek As Integer
    Public _CalOpa As Integer
    Public _OvrMode As Integer

    Public _RqPlay As Boolean
    Public _RqMini As Boolean
    Public _RqSpeech As Boolean
    Public _RqFrcWrt As Boolean
    Public _RqSpeechItem As Boolean
    Public _RqNoAskTmplt As Boolean
    Public _RqWallPaper As Boolean
    Public _Rq2Pain As Boolean
    Public _RqGraf1P As Boolean
    Public _RqCal1P As Boolean
    Public _RqList1P As Boolean
    Public _RqOpt1P As Boolean
    Public _RqGraf2P As Boolean
    Public _RqCal2P As Boolean
    Public _RqList2P As Boolean
    Public _RqOpt2P As Boolean
    Public _RqChase As Boolean
    Public _RqBell As Boolean
    Public _RqAlarm As Boolean
    Public _RqMsg As Boolean
    Public _RqTray As Boolean
    Public _RqIcon As Boolean
    Public _RqClkExc As Boolean
    Public _RqLink As Boolean
    Public _RqCopy As Boolean
    Public _RqAsk As Boolean
    Public _RqPicRPain As Boolean
    Public _RqWithCal As Boolean
    Public _RqOutSQL As Boolean

    Public _AlwDft As Boolean
    Public _AlwYD As Boolean
    Public _AlwVoice As Boolean
    Public _AlwMP3 As Boolean
    Public _AlwDrag As Boolean

    Public _InMP3 As Boolean
    Public _InAddMode As Boolean
    Public _InMemoAdd As Boolean
    Public _InBlock As Boolean
    Public _InTimeMove As Boolean
    Public _InStartTime As Boolean
    Public _InSelect As Boolean
    Public _InMemoCvt As Boolean
    Public _InAlarm As Boolean
    Public _ItemDrag As Boolean
    Public _OnLEdge As Boolean
    Public _OnTEdge As Boolean
    Public _IsDirty As Boolean
    Public _IsHoliDay As Boolean
    Public _IsWeekday As Boolean
    Public _OvrRdFrcWrt As Boolean
    Public _DrwBdr As Boolean
    Public _PrtMonth As Boolean
    Public _BackFromTray As Boolean
    Public _PrtSearch As Boolean
    Public _MonthChgd As Boolean
    Public _DscdItemClk As Boolean
    Public _AutoShift As Boolean
    Public _FrcShiftNxt As Boolean
    Public _FrcShiftPrv As Boolean
    Public _ShiftedPrv As Boolean
    Public _ShiftedNxt As Boolean
    Public _InzedCal As Boolean
    Public _UseBackImg As Boolean
    Public _LastOpe As Boolean
    Public _JCal As Boolean
    Public _JHdr As Boolean
    Public _SunStr As Boolean
    Public _LVNop As Boolean
    Public _DMCNop As Boolean
    Public _HoldTask As Boolean
    Public _PrvCalVis As Boolean
    Public _Stay As Boolean
    Public _ClkAct As Boolean
    Public _DayImg As Boolean
    Public _AllImg As Boolean
    Public _DayPreview As Boolean
    Public _AllPreview As Boolean
    Public _OnSet As Boolean
    Public _Inzed As Boolean

    Public _SelImg As String
    Public _MP3Folder As String
    Public _Flt As String
    Public _Result As String
    Public _SavFile As String
    Public _WkStr As String
    Public _WkMemo As String
    Public _RqMsgTxt As String
    Public _WkStrct_ShtDwnItem As _ShtDwnItemStrc

    Public _WkStrct_Pnt As _PntStrct
    Public _WkStrct_Scd As _ScdStrct
    Public _WkStrct_Memo As _MemoStrct
    Public _WkStrct_Tmplt As _TmpltStrct

    Public _NoDispHoliday As String
    ''' <summary>
    ''' Like _WpCd, these arrays are Nothing until assigned.
    ''' </summary>
    Public _GK() As String
    Public _WPName() As String

    Public _Opa As Single
    Public _Requester As Date

    Public _DBPlace As String

    Public _StartTime As Date
    Public _EndTime As Date
    Public _SelDtBack As Date

    Public _CpyRqDt As Date
    Public _PrvDt As Date
    Public _DtyChkTim As Date
    Public _PrvNtc As Date
    Public _TmpltDt As Date
    Public _PrtTtlDt1, _PrtTtlDt2 As Date

    Public _VStartDtTm1, _VEndDtTm1 As Date
    Public _VStartDtTm2, _VEndDtTm2 As Date

    Public _PrvPnt2 As Point
    Public _ItemLoc As Point
    Public _MouStartPnt As Point
    Public _ItemStartPnt As Point

    Public _Brsh As Brush
    Public _BMP, _BMP2, _BMP3, _BackBMP, _WPBMP As Bitmap
    ''' <summary>
    ''' A GDI bitmap handle, such as one from Bitmap.GetHbitmap, is not released by the garbage
    ''' collector. It must be passed to DeleteObject once it is no longer needed.
    ''' </summary>
    Public _hBMP As IntPtr

    Public _PD As PrintDocument
    Public _PPS As PaperSize
    Public _PpSz As System.Drawing.Size
    Public _Bit As System.Drawing.Size
    Public _PASz As System.Drawing.Size
    Public _Splt As System.Drawing.Size

    Public _TS1 As DataGridTableStyle
    Public _TB1 As DataTable
    Public _Rw1 As DataRow
    Public _DV1 As DataView
    Public _CM1 As CurrencyManager

    Public _WkDS As DataSet

    Public _CS1 As DataGridColumnStyle
    Public _CS2 As DataGridColumnStyle
    Public _CS3 As DataGridColumnStyle
    Public _CS4 As DataGridColumnStyle
    Public _CS5 As DataGridColumnStyle


    Public _Pnt As New List(Of _PntStrct)


    Public _Item As New List(Of _ItemStrct)


    Public _Scd As New List(Of _ScdStrct)


    Public _Memo As New List(Of _MemoStrct)


    Public _TaskList As New List(Of _TaskStrct)


    Public _Tmplt As New List(Of _TmpltStrct)


    Public _ShtDwnItems As New List(Of _ShtDwnItemStrc)

    ''' <summary>
    ''' Standard Windows message identifiers for a key being pressed and released.
    ''' </summary>
    Public Const WM_KEYDOWN As Integer = &H100I
    Public Const WM_KEYUP As Integer = &H101I

    ''' <summary>
    ''' Index values for GetDeviceCaps. The PHYSICAL* indices give device units and the unprintable
    ''' offset, HORZRES/VERTRES give the printable area in pixels, and HORZSIZE/VERTSIZE give it in
    ''' millimetres.
    ''' </summary>
    Public Const PHYSICALOFFSETX As Integer = 112
    Public Const PHYSICALOFFSETY As Integer = 113
    Public Const PHYSICALWIDTH As Integer = 110
    Public Const PHYSICALHEIGHT As Integer = 111
    Public Const HORZRES As Integer = 8
    Public Const VERTRES As Integer = 10
    Public Const HORZSIZE As Integer = 4
    Public Const VERTSIZE As Integer = 6

    ''' <summary>
    ''' The six terms are distinct bits, so their sum equals their bitwise Or: &amp;H8001F.
    ''' </summary>
    Public Const _MCW_EW As Integer = &H80000 + &H10 + &H8 + &H4 + &H2 + &H1

    Public Const aliasName As String = "MediaFile"

    ''' <summary>
    ''' With SPI_GETDESKWALLPAPER, SystemParametersInfo writes the wallpaper path into the
    ''' StringBuilder, and uParam gives the buffer length. The SPIF flags apply when setting a
    ''' value: they save it to the user profile and broadcast the change.
    ''' </summary>
    Public Const SPI_GETDESKWALLPAPER As Integer = 115
    Public Const SPIF_UPDATEINIFILE As Integer = &H1
    Public Const SPIF_SENDWININICHANGE As Integer = &H2

    ''' <summary>
    ''' winmm functions return 0 on success, so compare their results against this constant.
    ''' </summary>
    Public Const MMSYSERR_NOERROR As Integer = 0
    ''' <summary>
    ''' This hex literal is an Integer, so its value is -1. Passed as a timeout to
    ''' WaitForSingleObject, it has the bit pattern of an unlimited wait.
    ''' </summary>
    Public Const INFINITE As Integer = &HFFFFFFFF

    ''' <summary>
    ''' Sent through SendMessage, a wParam of zero suspends a window's repainting and a nonzero
    ''' wParam resumes it.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = &HB

    Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Integer

    ''' <summary>
    ''' Declare with no charset modifier marshals VoiceData as an ANSI string.
    ''' </summary>
    Public Declare Function AquesTalkDa_PlaySync Lib "AquesTalkDa" (ByVal VoiceData As String, ByVal Speed As Integer) As Integer

    Public Declare Function waveOutGetVolume Lib "winmm.dll" (ByVal wDeviceID As Integer, ByRef Volume As Long) As Integer
    Private Declare Function waveOutSetVolumeApi Lib "winmm.dll" Alias "waveOutSetVolume" (ByVal wDeviceID As Integer, ByVal Volume As Integer) As Integer
    ''' <summary>
    ''' The native call takes a signed 32-bit value whose low word is the left channel and high word
    ''' the right channel. Callers may still pass the full unsigned range as a Long.
    ''' </summary>
    Public Function waveOutSetVolume(ByVal wDeviceID As Integer, ByVal Volume As Long) As Integer
        ' Keeps only the low 32 bits, so any higher bits are dropped rather than causing an
        ' overflow.
        Dim v As Long = Volume And &HFFFFFFFFL
        ' Maps values above Integer.MaxValue to the signed value with the same bits, so CInt does
        ' not overflow. For example, &HFFFF0000 (4294901760) minus 4294967296 gives -65536, which
        ' has the same bit pattern.
        If v > Integer.MaxValue Then v -= &H100000000L
        Return waveOutSetVolumeApi(wDeviceID, CInt(v))
    End Function

    Public Declare Function GetDeviceCaps Lib "gdi32.dll" (ByVal Phdc As IntPtr, ByVal cindex As Integer) As Integer

    <DllImport("user32", EntryPoint:="SystemParametersInfo")>
    Public Function SystemParametersInfo(ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As StringBuilder, ByVal fuWinIni As Integer) As Integer
    End Function
    ''' <summary>
    ''' The returned handle belongs to the caller and must be released with CloseHandle once the
    ''' timer is no longer used.
    ''' </summary>
    Declare Function CreateWaitableTimer Lib "kernel32" Alias "CreateWaitableTimerW" _
    (ByVal lpTimerAttributes As IntPtr, ByVal bManualReset As Boolean, ByVal lpTimerName As String) As System.IntPtr
    ''' <summary>
    ''' A negative pDueTime is relative time in 100-nanosecond units; for example, -10000000 fires
    ''' after one second. A positive value is an absolute FILETIME. lPeriod of 0 makes the timer
    ''' fire once.
    ''' </summary>
    Declare Function SetWaitableTimer Lib "kernel32" _
    (ByVal hTimer As IntPtr, ByRef pDueTime As Int64, ByVal lPeriod As Integer, ByVal pfnCompletionRoutine As IntPtr, ByVal lpArgToCompletionRoutine As IntPtr, ByVal fResume As Boolean) As Boolean
    Declare Function CancelWaitableTimer Lib "kernel32" (ByVal hTimer As IntPtr) As Boolean
    ''' <summary>
    ''' Returns 0 when the object is signaled, or a timeout code when dwMilliseconds elapses first.
    ''' </summary>
    Declare Function WaitForSingleObject Lib "kernel32" (ByVal Hobj As IntPtr, ByVal dwMilliseconds As Integer) As Integer
    Declare Function CloseHandle Lib "kernel32" _
    (ByVal hObject As IntPtr) As Integer

    ''' <summary>
    ''' The C runtime exports this function with the cdecl convention, so the calling convention
    ''' must match. Only the bits set in IN_Mask are changed, to their values in IN_New.
    ''' </summary>
    <DllImport("msvcrt.dll", CallingConvention:=CallingConvention.Cdecl)>
    Function _controlfp(ByVal IN_New As Integer, ByVal IN_Mask As Integer) As Integer
    End Function
    ''' <summary>
    ''' HandleRef keeps the managed owner of hWnd alive until the call returns. The A alias selects
    ''' the ANSI variant, which makes no difference here because both message arguments are
    ''' pointers.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" ( _
    ByVal hWnd As HandleRef, ByVal Msg As Integer, _
    ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

End Module
