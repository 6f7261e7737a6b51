' Test helper: each test works on its own copy of the shipped database, in a folder of its own
' that stands for the program's folder (_MyPath).
Imports System.IO
Imports System.Data.SQLite

' Module1's state and forms are shared, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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

    ''' <summary>Calls a form's private handler as its event would.</summary>
    Public Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        target.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {target, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Every row of a query, its fields joined by "|".</summary>
    Public Function Rows(ByVal sql As String) As List(Of String)
        Dim l As New List(Of String)
        Using con As New SQLiteConnection(_DBStr), cmd As New SQLiteCommand(sql, con)
            con.Open()
            Using r As SQLiteDataReader = cmd.ExecuteReader()
                While r.Read
                    Dim s(r.FieldCount - 1) As String
                    For i As Integer = 0 To r.FieldCount - 1 : s(i) = r(i).ToString : Next
                    l.Add(String.Join("|", s))
                End While
            End Using
        End Using
        Return l
    End Function
End Module
