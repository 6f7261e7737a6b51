' Printing and export: the day chart, the days marked 印, the month list, search
' results, the day as an image file, and the margins they all rest on.
' Pages are drawn by the program's own _PD_PrintPage and caught with a PreviewPrintController,
' except those of the days marked 印, which go to the printer. All need the default CUPS-PDF queue that .ci/run sets up
' (its printer and paper list fill Form_Prt).
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO

Public Class PrintTests

    Private Shared ReadOnly Day As New Date(2024, 5, 10)

    ' A fresh database with its items, the print document as _Start makes it, portrait A4 and
    ' 10 mm margins; dial modes off.
    Private Shared Function Setup() As String
        Dim dir As String = Fresh()
        _SelDt = Day
        _RqChase = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        _ShiftedPrv = False : _ShiftedNxt = False : _AutoShift = False
        _AlwDft = False : _RqWithCal = False
        _PrtMonth = False : _PrtSearch = False
        _InzItem()
        _MakePrt()
        _Form_Prt._RB_V.Checked = True
        For Each tb As TextBox In {_Form_Prt._TB_TopMgn, _Form_Prt._TB_LftMgn, _Form_Prt._TB_R_Itemgn, _Form_Prt._TB_BtmMgn}
            tb.Text = "10"
        Next
        Return dir
    End Function

    ' Prints _PD as the print button does (_PrtSub first), onto preview pages.
    Private Shared Function PreviewPages() As PreviewPageInfo()
        _Form_Prt._PrtSub()
        Dim pc As New PreviewPrintController
        _PD.PrintController = pc
        _PD.Print()
        Return pc.GetPreviewPageInfo()
    End Function

    Private Shared Function InkedPixels(img As Image) As Integer
        Dim bmp As New Bitmap(img)
        Dim n As Integer = 0
        For y As Integer = 0 To bmp.Height - 1 Step 4
            For x As Integer = 0 To bmp.Width - 1 Step 4
                Dim c As Color = bmp.GetPixel(x, y)
                If c.A > 0 AndAlso c.GetBrightness < 0.9 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub DayChart_FormOpensAndPrintsOnePage()
        Setup()
        _AdScdNew(Day.AddHours(9), Day.AddHours(12), 1, 0, 0, "", "", "会議", 0, "")
        _ReadScd()

        ' Load masks floating-point exceptions through _controlfp, then hands _PD to the preview.
        _Form_Prt._PPC.Document = Nothing
        _Form_Prt.Show()
        Application.DoEvents()
        _Form_Prt.Hide()
        Assert.Same(_PD, _Form_Prt._PPC.Document)

        Dim pages As PreviewPageInfo() = PreviewPages()
        Assert.Single(pages)
        Assert.True(InkedPixels(pages(0).Image) > 500)
    End Sub

    <Fact>
    Public Sub MarkedDays_EachPrintedOnTheDefaultPrinter()
        Setup()
        _Form_Cal._Cal.StartYM = 202405
        _Form_Cal._Cal.SetRightMark(Day, "印")
        _Form_Cal._Cal.SetRightMark(Day.AddDays(3), "印")
        _SelDt = Day.AddDays(1)
        ' As left by an earlier preview: Mono's preview keeps its own controller on the document.
        _PD.PrintController = New PreviewPrintController
        Dim printed As New List(Of Date)
        Dim seen As PrintPageEventHandler = Sub(s, e) printed.Add(_SelDt)
        AddHandler _PD.PrintPage, seen
        Try
            _PrtSel()
        Finally
            RemoveHandler _PD.PrintPage, seen
        End Try

        Assert.Equal({Day, Day.AddDays(3)}, printed.ToArray)
        Assert.IsType(Of StandardPrintController)(_PD.PrintController)
        Assert.Equal(Day.AddDays(1), _SelDt)
    End Sub

    <Fact>
    Public Sub MonthList_GridPageThenSummaryOfThePeriod()
        Setup()
        _AdScdNew(Day.AddHours(9), Day.AddHours(10.5), 1, 0, 0, "", "", "", 0, "")
        _AdScdNew(Day.AddDays(2).AddHours(13), Day.AddDays(2).AddHours(14), 2, 0, 0, "", "", "", 0, "")
        ' Same month, outside the period: neither counted nor timed.
        _AdScdNew(Day.AddDays(-5).AddHours(8), Day.AddDays(-5).AddHours(9), 1, 0, 0, "", "", "", 0, "")
        _PrtTtlDt1 = Day : _PrtTtlDt2 = Day.AddDays(5)
        _PrtMonth = True

        Dim pages As PreviewPageInfo() = PreviewPages()

        Assert.Equal(2, pages.Length)
        Assert.True(InkedPixels(pages(0).Image) > InkedPixels(pages(1).Image))
        Assert.Equal(1, _CaseCnt(0))
        Assert.Equal(1, _CaseCnt(1))
        Assert.Equal(2, _TtlCnt)
        Assert.Equal(150, _TtlTime)
    End Sub

    <Fact>
    Public Sub SearchResults_RunOnToASecondPage()
        Setup()
        ' 38 lines fit an A4 page (7 mm apart from 27 mm down to the bottom 10 mm).
        For i As Integer = 0 To 39
            _AdScdNew(Day.AddDays(i).AddHours(9), Day.AddDays(i).AddHours(10), 1, 0, 0, "", "", "会議", 0, "")
        Next
        _Form_Srch.Show()
        _Form_Srch._CkB_Bit.Checked = False
        _Form_Srch._T_SchWd.Text = "会議"
        _Form_Srch._B_SchStr.PerformClick()
        _Form_Srch.Hide()
        Assert.Equal(40, _Form_Srch._LV.Items.Count)
        _PrtSearch = True

        Dim pages As PreviewPageInfo() = PreviewPages()

        Assert.Equal(2, pages.Length)
        Assert.Equal(2, _CurPag)
        Assert.Equal(40 * 60, _TtlTime)
    End Sub

    <Theory>
    <InlineData("day.jpg", False, 800)>
    <InlineData("day.bmp", True, 1200)>
    <InlineData("day.png", False, 0)>
    Public Sub DayExport_JpegOrBmpWithOptionalCalendar(name As String, withCal As Boolean, width As Integer)
        Dim dir As String = Setup()
        _AdScdNew(Day.AddHours(9), Day.AddHours(12), 1, 0, 0, "", "", "会議", 0, "")
        _ReadScd()
        _Form_Cal._Cal.StartYM = 202405
        _RqWithCal = withCal
        Dim file As String = Path.Combine(dir, name)

        _PrtFile(file)

        If width = 0 Then
            Assert.False(IO.File.Exists(file))
            Return
        End If
        Using img As Image = Image.FromFile(file)
            Assert.Equal(New Size(width, 600), img.Size)
            Assert.Equal(If(name.EndsWith(".jpg"), ImageFormat.Jpeg, ImageFormat.Bmp).Guid, img.RawFormat.Guid)
        End Using
    End Sub

    ' Cancel in the save dialog writes nothing.
    <Fact>
    Public Sub DayExport_CancelWritesNothing()
        _SavFile = Path.Combine(Setup(), "day.jpg")
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       f.DialogResult = DialogResult.Cancel
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()

        Raise(_Form_Graf, "_MI_OutFile_Click")

        Assert.False(File.Exists(_SavFile))
    End Sub

    <Theory>
    <InlineData(True, 10, 15, 210, 297)>
    <InlineData(False, 15, 5, 297, 210)>
    Public Sub Margins_TypedValuesOnTheWholeOrientedSheet(portrait As Boolean, top As Integer, left As Integer, widMM As Integer, heiMM As Integer)
        Setup()
        _Form_Prt._RB_V.Checked = portrait
        _Form_Prt._RB_H.Checked = Not portrait
        _Form_Prt._TB_TopMgn.Text = top.ToString
        _Form_Prt._TB_LftMgn.Text = left.ToString
        _Form_Prt._PrtSub()

        ' CUPS-PDF has no hard margins: the typed margins stand, the printable area is the sheet.
        Using bmp As New Bitmap(10, 10), g As Graphics = Graphics.FromImage(bmp)
            Dim ps As PageSettings = _PD.DefaultPageSettings
            _SetPrtMgn(New PrintPageEventArgs(g, ps.Bounds, ps.Bounds, ps))
            Assert.Equal(GraphicsUnit.Millimeter, g.PageUnit)
        End Using
        Assert.Equal(widMM, _WidMM)
        Assert.Equal(heiMM, _HeiMM)
        Assert.Equal(New Size(widMM - 1, heiMM - 1), _PASz)
        Assert.Equal(top, _MgnT)
        Assert.Equal(left, _MgnL)
        Assert.Equal(10, _MgnR)
        Assert.Equal(10, _MgnB)
    End Sub

End Class
