Imports System.IO
Imports System.Net

''' <summary>
''' Starts the stand-in of stubs/ once for the test run, with its own copies of the settings and
''' received files, and points the program's web requests at it as their proxy.
''' </summary>
Public Module StandInServer
    Public ReadOnly SettingsFile As String = Path.Combine(Path.GetTempPath(), "cytatro-standin-settings-" & Guid.NewGuid.ToString("N") & ".txt")
    Public ReadOnly ReceivedFile As String = Path.Combine(Path.GetTempPath(), "cytatro-standin-received-" & Guid.NewGuid.ToString("N") & ".txt")
    Private server As Process

    Public Sub EnsureStarted()
        If server IsNot Nothing Then Return
        Dim stubs As String = Path.GetFullPath(Path.Combine(SourceFolder, "..", "stubs"))
        File.Copy(Path.Combine(stubs, "settings.txt"), SettingsFile, True)
        Dim port As Integer = 18000 + New Random().Next(2000)
        server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}"" ""{3}""", Path.Combine(stubs, "bin", "Debug", "StandIn.exe"), port, SettingsFile, ReceivedFile)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        server.StandardOutput.ReadLine()
        ' The stand-in writes a line a request; reading them on keeps it from blocking on a full pipe.
        server.StandardOutput.BaseStream.CopyToAsync(Stream.Null)
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() If Not server.HasExited Then server.Kill()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
    End Sub

    ''' <summary>A fresh database whose lookup tables come from the stand-in's website.</summary>
    Public Sub FreshTables()
        FreshDatabase()
        EnsureStarted()
        Xunit.Assert.True(New MainClass().subUpdateTables())
    End Sub

    ''' <summary>What the Explorer stand-in was given to open, as xdg-open's browser.</summary>
    Public Function OpenedAddresses() As String()
        Dim opened As String = Path.Combine(SourceFolder, "..", "stubs", "bin", "desktop", "opened.txt")
        Return If(File.Exists(opened), File.ReadAllLines(opened), New String() {})
    End Function

    ''' <summary>Sets one line of the stand-in's settings file.</summary>
    Public Sub SetStandIn(ByVal name As String, ByVal value As String)
        EnsureStarted()
        Dim lines As List(Of String) = File.ReadAllLines(SettingsFile).Where(Function(l) Not l.StartsWith(name & "=")).ToList()
        lines.Add(name & "=" & value)
        File.WriteAllLines(SettingsFile, lines)
    End Sub
End Module
