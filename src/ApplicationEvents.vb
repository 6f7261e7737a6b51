Imports Microsoft.VisualBasic.ApplicationServices
Imports WMPLib

Namespace My

    ''' <summary>
    ''' The program's start: the settings and the data are loaded before the main window, the
    ''' module's own Form_Base, is shown.
    ''' </summary>
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(AuthenticationMode.Windows)
            IsSingleInstance = False
            EnableVisualStyles = True
            ShutdownStyle = ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            MainForm = _Form_Base
        End Sub

        Private Sub MyApplication_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
            _Start()
        End Sub

    End Class

End Namespace

Partial Module Module1

    '起動時の初期設定
    Public Sub _Start()
        Try
            ' Every data file hangs off the program's folder.
            _MyPath = My.Application.Info.DirectoryPath
            _VerStr = My.Application.Info.Title & " Ver " & My.Application.Info.Version.ToString(3)
            _ExtList.AddRange({".bmp", ".jpg", ".jpeg", ".png", ".gif", ".tif", ".tiff"})
            ' Under Mono, App.config maps AquesTalkDa to a stand-in that writes the text on the console.
            _AlwVoice = IO.File.Exists(_MyPath & "\AquesTalkDa.dll") OrElse Type.GetType("Mono.Runtime") IsNot Nothing

            _WMP_MP3 = New WindowsMediaPlayer
            _WMP_Notice = New WindowsMediaPlayer
            _WMP_Alarm = New WindowsMediaPlayer
            AddHandler _WMP_MP3.StatusChange, AddressOf _WMP_MP3_statusChange

            ' The wallpaper in force now is put back at exit. Where user32 is missing (Mono), the
            ' Wallpaper value that Windows keeps beside the style and tile is read instead.
            Dim _Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
            _WPFile = CStr(_Key.GetValue("Wallpaper", ""))
            _WPStyle = CInt(_Key.GetValue("WallpaperStyle", 0))
            _WPTile = CInt(_Key.GetValue("TileWallpaper", 0))
            Try
                Dim _SB As New System.Text.StringBuilder(260)
                SystemParametersInfo(SPI_GETDESKWALLPAPER, _SB.Capacity, _SB, 0)
                _WPFile = _SB.ToString
            Catch ex As Exception
                _LogOut(ex)
            End Try

            _ReadIni()

            ' Items, calendar, templates, holidays, special days and tasks, as a reload of all
            ' does.
            _InzItem()
            _Make_Cal()
            _ChkTmplt()
            _Read_Holid()
            _Read_SpecialD()
            _Read_Task()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
