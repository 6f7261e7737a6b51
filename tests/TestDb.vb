' Test helper: each test works on its own copy of the shipped database, in a folder of its own
' that stands for the program's folder (_MyPath).
Imports System.IO

Public Module TestDb
    Public Function Fresh() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ozs_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OzScheduler7.sqlite"), Path.Combine(dir, "OzScheduler7.sqlite"))
        _MyPath = dir
        _DBPlace = dir
        _DBVer = 7
        _DBStr = "Version=3;Data Source=" & dir & "\OzScheduler7.sqlite;New=False;Compress=True;"
        Return dir
    End Function
End Module
