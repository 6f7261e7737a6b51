' Sets up the program's shared state at startup and prepares printing. _ReadIni first resets every
' module-level setting to a default, then overrides those defaults from key=value lines in
' OzScheduler.txt. It then applies the result: it sets the timers and volume, loads the background
' image, sets the option radio buttons and calendar colours, and embeds the four child forms in
' the base form's split panels. After that it finds the newest SQLite database file and builds the
' connection string, and finally loads Readme.txt into the options form. Order matters, because
' defaults must precede the file, the file must precede everything that reads the settings, and
' the forms must be embedded before _ChgDspMode runs. _MakePrt builds the single PrintDocument
' that the print form uses.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports WMPLib
Imports System.Data.SQLite
Partial Module Module1

    ''' <summary>
    ''' Errors anywhere after this point jump to the outer Catch and skip the rest of startup. The
    ''' Finally still sets _Inzed to True.
    ''' </summary>
    Sub _ReadIni()
        Try

            ' _Inzed stays False until the Finally block, so it reads True only after this routine
            ' has ended, whether or not an error occurred.
            _Inzed = False
            _PrvSelBtn = Nothing
            ' This is the number of minutes in a day, 24 × 60 = 1440.
            _DayMin = 24 * 60
            _CurZn = -1
            _CurPos = -1
            _PrvZn = -1
            _Volume = 80
            _PlayTime = 15
            _AlmTime = 5
            _ModBlkIdx1 = -1
            _ModBlkIdx2 = -1
            _ModBlkSide = -1
            _CpyRq = 0
            _CpyRqTime = 0
            _VoiceVol = 20
            _ChaseSplit = 6
            _Alpha = 75
            _CalOpa = 75
            _AlwDft = False
            _AlwYD = False
            _AutoShift = False
            _ShiftedPrv = False
            _ShiftedNxt = False
            _FrcShiftPrv = False
            _FrcShiftNxt = False
            _RqChase = False
            _RqTray = False
            _RqCopy = True
            _RqLink = False
            _RqAsk = False
            _RqWallPaper = False
            _RqWithCal = False
            _Rq2Pain = True
            _RqGraf1P = True
            _RqOpt1P = False
            _RqCal1P = False
            _RqList1P = False
            _RqOutSQL = False
            _RqGraf2P = True
            _RqOpt2P = False
            _RqCal2P = True
            _RqList2P = False
            _RqPicRPain = False
            _RqIcon = False
            _RqPlay = False
            _RqMini = False
            _RqSpeech = False
            _RqSpeechItem = False
            _RqFrcWrt = False
            _RqNoAskTmplt = True
            _RqBell = False
            _RqClkExc = False
            _BackFromTray = True
            _JCal = True
            _JHdr = True
            _SunStr = True
            ' These are the calendar header colours used when the settings file gives none. The
            ' file supplies them as signed ARGB integers, for example -16776961 for this opaque
            ' blue.
            _CalHdrBCol = Color.Blue
            _CalHdrFCol = Color.White
            _PrvMon = Today.Month
            _PrvYear = Today.Year
            _SelDt = Today
            _SelItemCd = 1
            _LocX = 100
            _LocY = 100
            _Gx = 20
            _GY = 20
            _R = 205
            _Brnk = 0
            _City = ""
            _AutoDownMode = 1
            _AutoDownTime = 0
            _MixTime = 3
            _AlignTime = 5

            _StartOfWeek = 0
            ' The list is rebuilt rather than added to, so calling _ReadIni again does not
            ' duplicate entries. A "weekday" key replaces the whole list.
            _WeekdayList.Clear()
            _WeekdayList.Add(1)
            _WeekdayList.Add(2)
            _WeekdayList.Add(3)
            _WeekdayList.Add(4)
            _WeekdayList.Add(5)

            _SavFile = _MyPath & "\Capture.jpg"
            _DBPlace = _MyPath
            _DBVer = 0

            ' The label shows the year from _JCalendar padded to two digits, then month and day.
            ' For example, year 6 and 3 May gives 06/05/03.
            _Form_Graf._L_DateDisp.Text = _JCalendar.GetYear(_SelDt).ToString("00") & "/" & _SelDt.ToString("MM/dd")
            _Form_Graf._L_WkDDisp.Text = "(" & _SelDt.ToString("ddd") & ")"
            _Form_Cal._Cal.JapaneseCalendar = True
            _Form_Base._Time_2Tray.Stop()

            ' If the file is missing, every setting keeps the default assigned above.
            If File.Exists(_MyPath & "\OzScheduler.txt") = True Then

                ' The settings file and Readme.txt are both read as code page 932 (Shift_JIS), so
                ' a file saved in another encoding may misread non-ASCII values such as folder
                ' paths.
                Using _SR As IO.StreamReader = New IO.StreamReader(_MyPath & "\OzScheduler.txt", System.Text.Encoding.GetEncoding(932))

                    Do While _SR.Peek >= 0
                        Dim _ReadSt As String
                        Dim _ReadArr() As String

                        _ReadSt = Trim(_SR.ReadLine)
                        If _ReadSt = "" Then Continue Do
                        If _ReadSt.Contains("=") = False Then Continue Do

                        ' The line splits at the first "=", so "db place=a=b" gives the key "db
                        ' place" and the value "a=b". Spaces around both parts are trimmed.
                        Dim _IniItem As String = Trim(_ReadSt.Substring(0, _ReadSt.IndexOf("=")))
                        Dim _IniVal As String = Trim(_ReadSt.Substring(_ReadSt.IndexOf("=") + 1))
                        If _IniItem = "" Then Continue Do
                        ' An empty value is skipped rather than applied, so "volume =" leaves the
                        ' volume at its default of 80.
                        If _IniVal = "" Then Continue Do
                        ' A value that CInt or CBool cannot convert throws here; the error is
                        ' logged and reading goes on with the next line, so the rest of startup
                        ' still runs. Keys are matched case-insensitively, and unknown keys are
                        ' ignored.
                        Try
                        Select Case _IniItem.ToLower
                            ' Several keys accept two spellings, with and without spaces. Lines
                            ' are applied in file order, so a key that appears twice takes its
                            ' later value.
                            Case "mp3folder", "mp3 folder"
                                _MP3Folder = _IniVal
                            Case "db place"
                                _DBPlace = _IniVal
                            Case "playtime", "play time"
                                ' CInt rounds fractional text to the nearest even integer, so
                                ' "2.5" becomes 2. CBool below accepts "True"/"False" or a number,
                                ' where any non-zero number is True.
                                _PlayTime = CInt(_IniVal)
                            Case "alarm time"
                                _AlmTime = CInt(_IniVal)
                            Case "volume"
                                _Volume = CInt(_IniVal)
                            Case "x"
                                _LocX = CInt(_IniVal)
                            Case "y"
                                _LocY = CInt(_IniVal)
                            Case "graf alpha"
                                _Alpha = CInt(_IniVal)
                            Case "speechdata", "speech data"
                                _RqSpeech = CBool(_IniVal)
                            Case "speechitem", "speech item"
                                _RqSpeechItem = CBool(_IniVal)
                            Case "execute task on clock"
                                _RqClkExc = CBool(_IniVal)
                            Case "voice volume"
                                _VoiceVol = CInt(_IniVal)
                            Case "forcewritedefault", "force write default"
                                _RqFrcWrt = CBool(_IniVal)
                            Case "noaskusetemplate", "no ask use template"
                                _RqNoAskTmplt = CBool(_IniVal)
                            Case "dbversion", "db version"
                                _DBVer = CInt(_IniVal)
                            Case "write sql"
                                _RqOutSQL = CBool(_IniVal)
                            Case "chase split time"
                                _ChaseSplit = CInt(_IniVal)
                            Case "drop pic ask"
                                _RqAsk = CBool(_IniVal)
                            Case "drop pic copy"
                                _RqCopy = CBool(_IniVal)
                            Case "drop pic link"
                                _RqLink = CBool(_IniVal)
                            Case "pic right pain"
                                _RqPicRPain = CBool(_IniVal)
                            Case "start to tray"
                                _RqTray = CBool(_IniVal)
                            Case "backfromtray", "back from tray"
                                _BackFromTray = CBool(_IniVal)
                            Case "autoshift", "auto shift"
                                _AutoShift = CBool(_IniVal)
                            Case "autoshifttime", "auto shift time"
                                _MixTime = CInt(_IniVal)
                            Case "shiftyesterday", "shift yesterday", "shift prev day"
                                _FrcShiftPrv = CBool(_IniVal)
                            Case "shifttomorrow", "shift tomorrow", "shift next day"
                                _FrcShiftNxt = CBool(_IniVal)
                            Case "chase mode"
                                _RqChase = CBool(_IniVal)
                            Case "startupmode", "startup mode"
                                ' The raw value is compared as text, so only exactly "1", "2" or
                                ' "3" has any effect. Mode 2 does not set _Rq2Pain and relies on
                                ' its default or an earlier line. Pane keys that appear later in
                                ' the file still override whatever a mode set.
                                Select Case _IniVal
                                    Case "1"
                                        _Rq2Pain = False
                                        _RqGraf1P = True
                                        _RqCal1P = False
                                    Case "2"
                                        _RqGraf2P = True
                                        _RqCal2P = True
                                    Case "3"
                                        _Rq2Pain = False
                                        _RqGraf1P = False
                                        _RqCal1P = True
                                End Select
                            Case "2pain"
                                _Rq2Pain = CBool(_IniVal)
                            Case "graf at 2pain"
                                _RqGraf2P = CBool(_IniVal)
                            Case "opt at 2pain"
                                _RqOpt2P = CBool(_IniVal)
                            Case "calendar at 2pain"
                                _RqCal2P = CBool(_IniVal)
                            Case "list at 2pain"
                                _RqList2P = CBool(_IniVal)
                            Case "graf at 1pain"
                                _RqGraf1P = CBool(_IniVal)
                            Case "opt at 1pain"
                                _RqOpt1P = CBool(_IniVal)
                            Case "calendar at 1pain"
                                _RqCal1P = CBool(_IniVal)
                            Case "list at 1pain"
                                _RqList1P = CBool(_IniVal)
                            Case "wallpaper"
                                _RqWallPaper = CBool(_IniVal)
                            Case "wallpaper with calendar"
                                _RqWithCal = CBool(_IniVal)
                            Case "useicon", "use icon"
                                _RqIcon = CBool(_IniVal)
                            Case "adjustmode", "adjust mode"
                                _AlignTime = CInt(_IniVal)
                            Case "japanesecalendar", "japanese calendar"
                                _JCal = CBool(_IniVal)
                            Case "japanesedayofweek", "japanese day of week"
                                _JHdr = CBool(_IniVal)
                            Case "sundaystart", "sunday start"
                                _SunStr = CBool(_IniVal)
                            Case "calendar header back color"
                                ' The integer is read as a packed ARGB value, so -1 gives opaque
                                ' white.
                                _CalHdrBCol = Color.FromArgb(CInt(_IniVal))
                            Case "calendar header fore color"
                                _CalHdrFCol = Color.FromArgb(CInt(_IniVal))
                            Case "calendar opacity"
                                _CalOpa = CInt(_IniVal)
                            Case "notice time"
                                _RqBell = CBool(_IniVal)
                            Case "week start"
                                _StartOfWeek = CInt(_IniVal)
                            Case "weekday"
                                ' If one entry fails CInt, the list has already been cleared. It
                                ' keeps only the entries before the failing one, and the error is
                                ' logged.
                                _ReadArr = _IniVal.Split(","c)
                                If _ReadArr.Length > 0 Then
                                    _WeekdayList.Clear()
                                    For Each _ReadArrSt As String In _ReadArr
                                        _WeekdayList.Add(CInt(_ReadArrSt))
                                    Next
                                End If
                        End Select
                        Catch _IniEx As Exception
                            _LogOut(_IniEx)
                        End Try

                    Loop

                End Using
            End If

            ' A folder that is unset or no longer exists turns MP3 use off and blanks the path, so
            ' _Make_MP3List sees an empty folder.
            If _MP3Folder <> "" AndAlso Directory.Exists(_MP3Folder) = True Then
                _AlwMP3 = True
            Else
                _AlwMP3 = False
                _MP3Folder = ""
            End If

            _Make_MP3List()

            ' Minutes are converted to milliseconds, so the default play time of 15 gives 900000.
            ' A Windows Forms timer rejects an interval below 1, so a setting of 0 or less ends
            ' startup in the outer Catch.
            _Form_Base._Time_MP3Stop.Interval = _PlayTime * 60 * 1000
            _Form_Base._Time_AlmStop.Interval = _AlmTime * 60 * 1000
            _ChgVol()

            ' The PNG is preferred, and the JPG is used only when no PNG exists.
            If File.Exists(_MyPath & "\Photos\BackImage.png") = True Then
                _UseBackImg = True
                ' The image is redrawn into a new bitmap so the file stream can be closed. An
                ' image from Image.FromStream needs its stream to stay open, so copying it leaves
                ' the file unlocked.
                Using _FS As New FileStream(_MyPath & "\Photos\BackImage.png", FileMode.Open, FileAccess.Read)
                    Using _Img As Image = Image.FromStream(_FS)
                        _BackBMP = New Bitmap(_Img.Width, _Img.Height)
                        Using _G As Graphics = Graphics.FromImage(_BackBMP)
                            _G.DrawImage(_Img, 0, 0, _Img.Width, _Img.Height)
                        End Using
                    End Using
                End Using
            Else
                If File.Exists(_MyPath & "\Photos\BackImage.jpg") = True Then
                    _UseBackImg = True
                    Using _FS As New FileStream(_MyPath & "\Photos\BackImage.jpg", FileMode.Open, FileAccess.Read)
                        Using _Img As Image = Image.FromStream(_FS)
                            _BackBMP = New Bitmap(_Img.Width, _Img.Height)
                            Using _G As Graphics = Graphics.FromImage(_BackBMP)
                                _G.DrawImage(_Img, 0, 0, _Img.Width, _Img.Height)
                            End Using
                        End Using
                    End Using
                Else
                    _UseBackImg = False
                End If

            End If

            ' Single-pane or two-pane mode selects one of two radio buttons. The per-pane flags
            ' below then set the contents of each layout.
            If _Rq2Pain = True Then
                _Form_Opt._RB_2P.Checked = True
            Else
                _Form_Opt._RB_1P.Checked = True
            End If
            If _RqGraf2P = True Then _Form_Opt._RB_Graf2P.Checked = True
            If _RqOpt2P = True Then _Form_Opt._RB_Opt2P.Checked = True
            If _RqCal2P = True Then _Form_Opt._RB_Cal2P.Checked = True
            If _RqList2P = True Then _Form_Opt._RB_List2P.Checked = True

            If _RqGraf1P = True Then _Form_Opt._RB_Graf1P.Checked = True
            If _RqOpt1P = True Then _Form_Opt._RB_Opt1P.Checked = True
            If _RqCal1P = True Then _Form_Opt._RB_Cal1P.Checked = True
            If _RqList1P = True Then _Form_Opt._RB_List1P.Checked = True

            _Form_Cal._Cal.TitleForeColor = _CalHdrFCol
            _Form_Cal._Cal.TitleBackColor = _CalHdrBCol

            ' _MakePrt runs here, after the settings are read and before the forms are embedded.
            _MakePrt()

            ' The toggle buttons are set from the flags before _ShiftChk runs, so the check sees
            ' the configured state.
            If _FrcShiftPrv = True Then _Form_Graf._TglB_SftPrv.Checked = True
            If _FrcShiftNxt = True Then _Form_Graf._TglB_SftNxt.Checked = True
            If _RqChase = True Then _Form_Graf._TglB_Chase.Checked = True
            _ShiftChk()

            ' A Form must have TopLevel set to False before it can be added to another control's
            ' Controls collection, otherwise WinForms throws.
            _Form_Graf.TopLevel = False
            _Form_Cal.TopLevel = False
            _Form_Opt.TopLevel = False
            _Form_List.TopLevel = False
            ' The graph and options forms share Panel1, and the calendar and list forms share
            ' Panel2. All four fill their panel, and _ChgDspMode is called only after all of them
            ' are placed.
            _Form_Base._SC_Base.Panel1.Controls.Add(_Form_Graf)
            _Form_Base._SC_Base.Panel1.Controls.Add(_Form_Opt)
            _Form_Base._SC_Base.Panel2.Controls.Add(_Form_Cal)
            _Form_Base._SC_Base.Panel2.Controls.Add(_Form_List)
            _Form_Graf.Dock = DockStyle.Fill
            _Form_Cal.Dock = DockStyle.Fill
            _Form_Opt.Dock = DockStyle.Fill
            _Form_List.Dock = DockStyle.Fill

            _ChgDspMode()

            ' The saved X and Y are applied directly, with no check that the point lies on a
            ' screen.
            _Form_Base.Location = New Point(_LocX, _LocY)

            ' A "db place" folder that does not exist falls back to the program folder.
            If Directory.Exists(_DBPlace) = False Then
                _DBPlace = _MyPath
            End If
            ' The highest-numbered database file present wins and overrides any "db version" from
            ' the settings file. If both the version 7 and version 5 files exist, version 7 is
            ' used.
            If File.Exists(_DBPlace & "\OzScheduler7.sqlite") = True Then
                _DBVer = 7
            ElseIf File.Exists(_DBPlace & "\OzScheduler6.sqlite") = True Then
                _DBVer = 6
            ElseIf File.Exists(_DBPlace & "\OzScheduler5.sqlite") = True Then
                _DBVer = 5
            ElseIf File.Exists(_DBPlace & "\OzScheduler.sqlite") = True Then
                _DBVer = 5
                ' An unnumbered database file is treated as version 5 and renamed to match, so
                ' later starts find it by the numbered name.
                IO.File.Move(_DBPlace & "\OzScheduler.sqlite", _DBPlace & "\OzScheduler5.sqlite")
            Else
                ' With no database found, the version is 0. The connection string below then names
                ' OzScheduler0.sqlite.
                _DBVer = 0
                Call MsgBox("データベースファイルがありません")
            End If

            ' For example, with the program folder at C:\Valnolin and version 7, the string's data
            ' source is C:\Valnolin\OzScheduler7.sqlite.
            _DBStr = "Version=3;Data Source=" & _DBPlace & "\OzScheduler" & _DBVer.ToString & ".sqlite;New=False;Compress=True;"

            ' _DBStr is complete before _SetOpt and _Chk_Dirty run.
            _Form_Opt._L_DBVer.Text = "DB Ver = " & _DBVer.ToString

            _SetOpt()

            _Chk_Dirty()

            ' Starting to tray only minimizes the base window here.
            If _RqTray = True Then _Form_Base.WindowState = FormWindowState.Minimized

            ' The box is cleared first so a repeated _ReadIni does not append the readme twice.
            _Form_Opt._RTB_ReadMe.Clear()

            If File.Exists(_MyPath & "\Readme.txt") = True Then

                Using _SR As IO.StreamReader = New IO.StreamReader(_MyPath & "\Readme.txt", System.Text.Encoding.GetEncoding(932))

                    Do While _SR.Peek >= 0
                        Dim _ReadSt As String
                        _ReadSt = Trim(_SR.ReadLine)
                        ' Each line is trimmed and ends with CR LF, so indentation in Readme.txt
                        ' is lost.
                        _Form_Opt._RTB_ReadMe.Text = _Form_Opt._RTB_ReadMe.Text & _ReadSt & vbCrLf
                    Loop

                End Using
            End If

        Catch ex As Exception
            _LogOut(ex)
        Finally
            _Inzed = True
        End Try

    End Sub

    '印刷準備
    Sub _MakePrt()
        ' Errors here are logged and do not stop _ReadIni, which calls this routine.
        Try
            ' One document serves every print; Form_Prt draws its pages and lists the printers,
            ' starting on the default one.
            _PD = New Printing.PrintDocument
            ' Each call creates a new document, so handlers never pile up on the same instance.
            AddHandler _PD.PrintPage, AddressOf _Form_Prt._PD_PrintPage
            _Form_Prt._CbB_Prtr.Items.Clear()
            For Each _Prtr As String In Printing.PrinterSettings.InstalledPrinters
                _Form_Prt._CbB_Prtr.Items.Add(_Prtr)
            Next
            ' A new PrintDocument starts on the system default printer, so this preselects the
            ' default in the list. If that name is not in the list, the selection is left
            ' unchanged.
            _Form_Prt._CbB_Prtr.SelectedItem = _PD.PrinterSettings.PrinterName
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

End Module
