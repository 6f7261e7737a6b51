' Stand-in for Windows' shutdown.exe, which the program starts to shut down ("-s -f") or restart
' ("-r -f") the PC (_ShtDwnRbtSub). Nothing is shut down: each call appends its time and arguments
' to shutdown.log beside this program. Mono finds it in the current folder, so the program is
' started from its own folder.
Module Shutdown
    Sub Main(ByVal args() As String)
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "shutdown.log"), Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & String.Join(" ", args) & vbLf)
    End Sub
End Module
