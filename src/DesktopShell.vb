' Works around Mono 6.8 on Linux: its Process.Start of an address or a document finds xdg-open but
' then gives up without starting it. There the target is handed to xdg-open itself; elsewhere the
' shell opens it as before.
Module DesktopShell
    Public Sub OpenWithDesktop(ByVal target As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", """" & target & """")
        Else
            Process.Start(target)
        End If
    End Sub
End Module
