' Loading a day's blocks into _Scd: version 7 (予定データ) and version 5 (ScheData + SpecialAction).
' Blocks are added through the program's own insert code (_AdScdNew / _AdScdOld).
Imports System.IO
Imports System.Data.SQLite

Public Class ReadScdTests

    Private Shared ReadOnly Day As New Date(2024, 5, 10)

    Private Shared Sub Setup()
        _SelDt = Day
        _RqChase = False : _FrcShiftPrv = False : _FrcShiftNxt = False
        _ShiftedPrv = False : _ShiftedNxt = False : _AutoShift = False
        _AlwDft = False
    End Sub

    <Fact>
    Public Sub Version7_DayBlocksAreLoadedInStartOrder()
        Dim dir As String = Fresh()
        Setup()
        ' Out of order on purpose; one block starts the day before, two lie outside the day.
        _AdScdNew(Day.AddHours(13), Day.AddHours(14), 1, 6, 0, "", "", "昼", 15, "")
        _AdScdNew(Day.AddHours(9), Day.AddHours(10.5), 2, 3, 2, "", "C:\x.exe", "会議", 0, "yes")
        ' This block runs from 22:00 the day before to 01:00, so it overlaps the day and is
        ' loaded. It sorts first, with _TimeS1 2200 and _TimeS2 100.
        _AdScdNew(Day.AddHours(-2), Day.AddHours(1), 3, 0, 0, "", "", "夜", 0, "")
        ' This block (10:00–11:00 the day before) and the next one (00:30–01:00 the day after) lie
        ' wholly outside the day. That is why five inserts give a count of three.
        _AdScdNew(Day.AddHours(-14), Day.AddHours(-13), 1, 0, 0, "", "", "前日", 0, "")
        _AdScdNew(Day.AddHours(24.5), Day.AddHours(25), 1, 0, 0, "", "", "翌日", 0, "")
        ' The folder name 240510 is Day as yyMMdd and the file name starts 0900, so only the 9:00
        ' block is expected to have _Img set.
        Directory.CreateDirectory(dir & "/Photos/240510")
        File.WriteAllText(dir & "/Photos/240510/0900_001.jpg", "")

        _ReadScd()

        Assert.Equal(3, _ScdCnt)
        Assert.Equal(3, _Scd.Count)
        With _Scd(0)
            ' Times are kept as hhmm integers, so 22:00 becomes 2200 and 01:00 becomes 100.
            ' _TimeS1Chk is 0 for a block that starts before the day, 900 for one that starts
            ' inside it, and 9999 for a previous-day block read only because of the shift.
            Assert.Equal(Day.AddHours(-2), ._DtTm1)
            Assert.Equal(2200, ._TimeS1)
            Assert.Equal(0, ._TimeS1Chk)
            Assert.Equal(100, ._TimeS2)
        End With
        With _Scd(1)
            Assert.True(._ScdID > 0)
            Assert.Equal(Day.AddHours(9), ._DtTm1)
            Assert.Equal(Day.AddHours(10.5), ._DtTm2)
            Assert.Equal(900, ._TimeS1)
            Assert.Equal(900, ._TimeS1Chk)
            Assert.Equal(1030, ._TimeS2)
            Assert.Equal(2, ._Item)
            Assert.Equal(3, ._BgnScd)
            Assert.Equal(2, ._EndScd)
            Assert.Equal("C:\x.exe", ._ActData2)
            Assert.Equal("会議", ._Comment)
            Assert.Equal("yes", ._SubData)
            Assert.True(._Img)
            Assert.True(._Done)
        End With
        With _Scd(2)
            Assert.Equal(6, ._BgnScd)
            Assert.Equal(15, ._NoticeTime)
            Assert.Equal("昼", ._Comment)
            Assert.False(._Img)
        End With

        ' Shifted to the previous day, yesterday afternoon is read too; it is not part of the day.
        _FrcShiftPrv = True
        ' This block runs 16:00–17:00 the day before; it is read only because _FrcShiftPrv is set.
        _AdScdNew(Day.AddHours(-8), Day.AddHours(-7), 1, 0, 0, "", "", "前日午後", 0, "")
        _ReadScdNew()
        ' The count is four, not five, so the 10:00 block of the day before still stays out with
        ' the shift on.
        Assert.Equal(4, _ScdCnt)
        Assert.Equal("前日午後", _Scd(0)._Comment)
        Assert.Equal(9999, _Scd(0)._TimeS1Chk)
    End Sub

    <Fact>
    Public Sub Version5_ScheDataAndSpecialActionAreLoaded()
        Dim dir As String = Fresh()
        Setup()
        ' A version-5 file holding the two tables the old reader uses (columns as the code writes them).
        _DBVer = 5
        ' New=True lets the provider create the version-5 file, and the tables must exist before
        ' _AdScdOld writes into them.
        _DBStr = "Version=3;Data Source=" & dir & "\OzScheduler5.sqlite;New=True;Compress=True;"
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand
            con.Open()
            cmd.Connection = con
            cmd.CommandText = "Create Table ScheData (YMD DATE,Time1 INTEGER,Time2 INTEGER,Itemcd INTEGER,BeginScd INTEGER,EndScd INTEGER,Remark TEXT);" &
                              "Create Table SpecialAction (YMD DATE,Time1 INTEGER,Begin_End INTEGER,ActData TEXT);" &
                              "Create Table ScheData2 (YMD DATE,Remark TEXT,RqsDt DATETIME)"
            cmd.ExecuteNonQuery()
        End Using
        ' Ending at Day.AddHours(24) stores Time2 as 2400, which the read turns back into the next
        ' midnight with _TimeS2 0.
        _AdScdOld(Day.AddHours(22), Day.AddHours(24), 4, 0, 9, "", "", "夜", 0)
        ' The sixth and seventh arguments come back as _ActData1 and _ActData2.
        _AdScdOld(Day.AddHours(8), Day.AddHours(9), 2, 2, 2, "C:\a.exe", "C:\b.exe", "朝", 0)
        _AdScdOld(Day.AddHours(-3), Day.AddHours(-2), 1, 0, 0, "", "", "前日", 0)

        _ReadScd()

        ' The 21:00–22:00 block of the day before is left out, and the 8:00 block sorts ahead of
        ' 22:00 although it was inserted later.
        Assert.Equal(2, _ScdCnt)
        With _Scd(0)
            Assert.Equal(Day.AddHours(8), ._DtTm1)
            Assert.Equal(800, ._TimeS1)
            Assert.Equal(900, ._TimeS2)
            Assert.Equal(2, ._Item)
            Assert.Equal("C:\a.exe", ._ActData1)
            Assert.Equal("C:\b.exe", ._ActData2)
            Assert.Equal("朝", ._Comment)
        End With
        With _Scd(1)
            ' Time2 2400 is midnight at the end of the day.
            Assert.Equal(Day.AddDays(1), ._DtTm2)
            Assert.Equal(0, ._TimeS2)
            Assert.Equal(9, ._EndScd)
            Assert.Equal("", ._ActData2)
        End With
    End Sub

End Class
