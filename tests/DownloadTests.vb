Imports System.Configuration
Imports System.IO
Imports System.Net.Sockets
Imports Xunit

Public Class DownloadTests
    Implements IDisposable

    ''' <summary>
    ''' The folder of the assembly holding DownloadNewExe; the tests treat it as the place where
    ''' Download reads and replaces the installed build.
    ''' </summary>
    Private ReadOnly installDir As String = Path.GetDirectoryName(GetType(Download.DownloadNewExe).Assembly.Location)
    ''' <summary>
    ''' A fresh random temp folder for each test instance, because xUnit builds a new instance per
    ''' Fact, so one test's files never reach another's server.
    ''' </summary>
    Private ReadOnly serverDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly server As Process

    ' Serves serverDir as the update server named in app.config, the way stubs/update-server is served.
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(serverDir, "UpdTest"))
        ' Only the port is taken from UpdateServerUrl; the server always binds to 127.0.0.1.
        Dim port As Integer = New Uri(ConfigurationManager.AppSettings("UpdateServerUrl")).Port
        ' python3 -m http.server serves serverDir as plain static files.
        server = Process.Start(New ProcessStartInfo("python3", "-m http.server " & port & " --bind 127.0.0.1 --directory " & serverDir) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' Polls up to 50 times at 100 ms, about 5 seconds, until a TCP connect succeeds; if none
        ' does, the constructor returns anyway.
        For attempt = 1 To 50
            Try
                Using client As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    <Fact>
    Public Sub ABuildOfAnotherSizeIsDownloadedAndPutInPlace()
        File.WriteAllText(Path.Combine(installDir, "UpdTest.exe"), "installed build")
        For Each ext In {"exe", "xml", "pdb"}
            ' Each served file carries an extra .txt extension and sits in a folder named after
            ' the program.
            File.WriteAllText(Path.Combine(serverDir, "UpdTest", "UpdTest." & ext & ".txt"), "newer build on the server")
        Next
        ' The 25-character server text differs in size from the 15-character installed text, so
        ' Download returns True.
        Assert.True(New Download.DownloadNewExe().Download("UpdTest"))
        Assert.Equal("newer build on the server", File.ReadAllText(Path.Combine(installDir, "UpdTest.exe")))
        ' The replaced build is kept beside the new one, with Old inserted before the extension.
        Assert.Equal("installed build", File.ReadAllText(Path.Combine(installDir, "UpdTestOld.exe")))
    End Sub

    <Fact>
    Public Sub ABuildOfTheSameSizeIsNotDownloaded()
        File.WriteAllText(Path.Combine(installDir, "UpdTest.exe"), "installed build")
        ' Both texts are 15 characters, so the sizes match.
        File.WriteAllText(Path.Combine(serverDir, "UpdTest", "UpdTest.exe.txt"), "same size build")
        Assert.False(New Download.DownloadNewExe().Download("UpdTest"))
        ' No other UpdTest file may appear, so a skipped download leaves no temporary or backup
        ' copy.
        Assert.Equal({"UpdTest.exe"}, Directory.GetFiles(installDir, "UpdTest*").Select(AddressOf Path.GetFileName))
        Assert.Equal("installed build", File.ReadAllText(Path.Combine(installDir, "UpdTest.exe")))
    End Sub

    <Fact>
    Public Sub AFailedDownloadLeavesTheInstalledBuildAlone()
        File.WriteAllText(Path.Combine(installDir, "UpdTest.exe"), "installed build")
        ' Nothing is placed on the server, so the request fails, and Download must return False
        ' rather than throw.
        Assert.False(New Download.DownloadNewExe().Download("UpdTest"))
        Assert.Equal("installed build", File.ReadAllText(Path.Combine(installDir, "UpdTest.exe")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        Directory.Delete(serverDir, True)
        ' Removes every UpdTest* file from installDir, so the next test starts with only what it
        ' writes.
        For Each leftover In Directory.GetFiles(installDir, "UpdTest*")
            File.Delete(leftover)
        Next
    End Sub
End Class
