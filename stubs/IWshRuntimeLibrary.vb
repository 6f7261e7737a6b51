' Stand-in for the Windows Script Host COM library (WshShell, IWshShortcut), which Linux lacks.
' A shortcut is kept as a small text file holding its target path, so one saved by Save is
' resolved by a later CreateShortcut on the same path.
Namespace IWshRuntimeLibrary
    Public Interface IWshShortcut
        Property TargetPath As String
        Sub Save()
    End Interface

    Public Class WshShell
        Public Function CreateShortcut(ByVal PathLink As String) As Object
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Friend Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly _Path As String

        Public Sub New(ByVal path As String)
            _Path = path
            If IO.File.Exists(path) Then TargetPath = IO.File.ReadAllText(path).Trim()
        End Sub

        Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath

        Public Sub Save() Implements IWshShortcut.Save
            IO.File.WriteAllText(_Path, TargetPath)
        End Sub
    End Class
End Namespace
