' Stand-in for the desktop's Windows Explorer (bundled as a native explorer.exe put on PATH) and,
' given to xdg-open as $BROWSER, for the desktop's browser and file viewer.
' "explorer.exe /select,<file>" opens the file's folder through xdg-open; any other argument is an
' address, file or folder to show, which is written to opened.txt beside this program.
Imports System.IO

Module Explorer
    Function Main(ByVal args As String()) As Integer
        Dim target As String = String.Join(" ", args)
        If target.StartsWith("/select,", StringComparison.OrdinalIgnoreCase) Then
            Dim folder As String = Path.GetDirectoryName(target.Substring("/select,".Length).Trim(""""c))
            Using opener As Process = Process.Start(New ProcessStartInfo("xdg-open", """" & folder & """") With {.UseShellExecute = False})
                opener.WaitForExit()
                Return opener.ExitCode
            End Using
        End If
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(Process.GetCurrentProcess().MainModule.FileName), "opened.txt"), target & vbLf)
        Return 0
    End Function
End Module
