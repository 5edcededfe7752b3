' obvafen's FTP client PD_WinNetFTP against a real vsftpd on 127.0.0.1 (user vptest, started by
' tests/services/start.sh), traced by 012's pd_WinTraceObject. Each test works in a new remote folder; the
' server is on this machine, so the test reads what arrived there from the disk.
Imports System.IO
Imports obvafen.PD_WinInternet

<TestFixture>
Public Class FtpTests

    ''' <summary>
    ''' Keeps every traced line, so tests can check which commands and replies went over the control
    ''' connection.
    ''' </summary>
    Private Class RecordingTracer
        Inherits Global.pd_WinTraceObject
        Public Text As New System.Text.StringBuilder
        Public Overrides Sub trace(ByVal str As String)
            Text.Append(str)
        End Sub
    End Class

    Private ftp As PD_WinNetFTP
    Private tracer As RecordingTracer
    Private local, remote As String
    ''' <summary>
    ''' StartServer fills this with i Mod 256, so each value 0 to 255 appears 40 times in the 10240
    ''' bytes; a shifted, truncated or line-ending-converted copy won't compare equal.
    ''' </summary>
    Private ReadOnly bytes(10239) As Byte

    ' Starts a test service with tests/services/start.sh (as root) unless it already answers.
    Friend Shared Sub StartService(ByVal name As String, ByVal answers As Func(Of Boolean))
        ' If the service already answers, the script is never run; otherwise the assert after the
        ' script reports a service that is still down.
        If answers() Then Exit Sub
        ' The script is found from the test assembly's folder, one level up, so it does not depend
        ' on the working directory.
        Dim script As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "tests", "services", "start.sh")
        Dim psi As New Diagnostics.ProcessStartInfo("bash", """" & script & """ " & name)
        psi.UseShellExecute = False
        Diagnostics.Process.Start(psi).WaitForExit()
        Assert.That(answers(), Iz.True, name & " is not running: start it with tests/services/start.sh as root")
    End Sub

    Private Shared Function FtpAnswers() As Boolean
        Try
            ' Connecting and closing at once is the whole check; only a SocketException counts as
            ' the server not answering.
            Using c As New Net.Sockets.TcpClient("127.0.0.1", 21)
            End Using
            Return True
        Catch ex As Net.Sockets.SocketException
            Return False
        End Try
    End Function

    <OneTimeSetUp>
    Public Sub StartServer()
        StartService("ftp", AddressOf FtpAnswers)
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = CByte(i Mod 256)
        Next
    End Sub

    <SetUp>
    Public Sub Login()
        ' A new GUID-named folder per test; its name is reused for the remote folder, so tests
        ' never see each other's files.
        local = Path.Combine(Path.GetTempPath(), "vpftp" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(local)
        tracer = New RecordingTracer
        ftp = New PD_WinNetFTP
        ftp.setTraceObject(tracer)
        ftp.setConnection("127.0.0.1", "vptest", "vptest")
        Assert.That(ftp.login(), Iz.True)
        ' remote starts as the login folder and gets the new folder appended; as the server runs
        ' on this machine, that path also reads the files straight off the disk.
        Assert.That(ftp.getCurDir(remote), Iz.True)
        remote = remote & "/" & Path.GetFileName(local)
        Assert.That(ftp.makeDir(Path.GetFileName(local)), Iz.True)
        Assert.That(ftp.changeDir(Path.GetFileName(local)), Iz.True)
    End Sub

    <TearDown>
    Public Sub Logout()
        ftp.close()
        Directory.Delete(local, True)
        ' The remote folder is removed from the disk directly, which works even if the FTP session
        ' failed.
        If Directory.Exists(remote) Then Directory.Delete(remote, True)
    End Sub

    <Test>
    Public Sub LogsInAndWorksWithFolders()
        Assert.That(ftp.getOSType(), Iz.EqualTo(OS_TYPE.UNIX))
        ' The tracer must show the password masked and never in clear, plus the server's 230 login
        ' reply.
        Assert.That(tracer.Text.ToString(), Does.Contain("USER vptest").And.Contain("PASS ********").And.Contain("230 ").And.Not.Contain("PASS vptest"))
        Dim dir As String = Nothing
        Assert.That(ftp.getCurDir(dir), Iz.True)
        Assert.That(dir, Iz.EqualTo(remote))
        Assert.That(ftp.makeDir("sub"), Iz.True)
        Assert.That(ftp.dirExists("sub"), Iz.True)
        Assert.That(ftp.deleteDir("sub"), Iz.True)
        Assert.That(Directory.Exists(remote & "/sub"), Iz.False)
        Assert.That(ftp.dirExists("sub"), Iz.False)
        Assert.That(ftp.testConnection(), Iz.True)
    End Sub

    ' Text and binary files up and down, the type found from the bytes; a partial download resumes.
    <Test>
    Public Sub TransfersTextAndBinaryFiles()
        File.WriteAllText(local & "/t.txt", "line one" & vbLf & "line two" & vbLf)
        File.WriteAllBytes(local & "/b.bin", bytes)
        ' The second argument sends t.txt as text and b.txt as binary.
        Assert.That(ftp.uploadFile(local & "/t.txt", True), Iz.True)
        Assert.That(ftp.uploadFile(local & "/b.bin", False), Iz.True)
        Assert.That(File.ReadAllBytes(remote & "/b.bin"), Iz.EqualTo(bytes))
        Dim list() As String = Nothing, n As Integer
        Assert.That(ftp.getFileDescList(list, n, ""), Iz.True)
        Assert.That(n, Iz.EqualTo(2))
        Assert.That(String.Join(vbLf, list), Does.Contain(" b.bin").And.Contain(" t.txt"))

        Dim down As String = Directory.CreateDirectory(local & "/down").FullName
        Assert.That(ftp.downloadFile(down, "t.txt", False, True, False), Iz.True)
        Assert.That(ftp.downloadFile(down, "b.bin", False, True, False), Iz.True)
        Assert.That(File.ReadAllText(down & "/t.txt"), Iz.EqualTo(File.ReadAllText(local & "/t.txt")))
        Assert.That(File.ReadAllBytes(down & "/b.bin"), Iz.EqualTo(bytes))
        ' Asked for binary, a text file comes down as it is.
        Assert.That(ftp.downloadFile(local & "/t2.txt", "t.txt", False, False, False), Iz.True)
        Assert.That(File.ReadAllBytes(local & "/t2.txt"), Iz.EqualTo(File.ReadAllBytes(local & "/t.txt")))
        ' Without resume, a longer local file is replaced whole.
        File.WriteAllBytes(down & "/b.bin", New Byte(20479) {})
        Assert.That(ftp.downloadFile(down, "b.bin", False, True, False), Iz.True)
        Assert.That(File.ReadAllBytes(down & "/b.bin"), Iz.EqualTo(bytes))

        ' A download that outlasts the wait for its first reply reads its closing reply itself, so the next
        ' command gets its own.
        Dim big(16777215) As Byte
        big(0) = 255
        ' Written straight into the server's folder, so only the download goes through FTP.
        File.WriteAllBytes(remote & "/big.bin", big)
        Assert.That(ftp.downloadFile(down, "big.bin", False, True, False), Iz.True)
        Assert.That(New FileInfo(down & "/big.bin").Length, Iz.EqualTo(big.Length))
        Assert.That(ftp.downloadFile(down, "t.txt", False, True, False), Iz.True)

        ' An empty remote file comes down as an empty local file.
        File.WriteAllBytes(remote & "/e.bin", New Byte() {})
        Assert.That(ftp.downloadFile(down, "e.bin", False, True, False), Iz.True)
        Assert.That(New FileInfo(down & "/e.bin").Length, Iz.EqualTo(0))

        Dim part(2999) As Byte
        Array.Copy(bytes, part, part.Length)
        File.WriteAllBytes(local & "/part.bin", part)
        ' part.bin already holds the first 3000 bytes, so the resumed download sends REST 3000 and
        ' appends the other 7240 bytes to make the full 10240.
        Assert.That(ftp.downloadFile(local & "/part.bin", "b.bin", True, True, False), Iz.True)
        Assert.That(File.ReadAllBytes(local & "/part.bin"), Iz.EqualTo(bytes))
        Assert.That(tracer.Text.ToString(), Does.Contain("REST 3000"))

        ' A folder goes up as a remote folder of that name.
        Directory.CreateDirectory(local & "/pack")
        File.WriteAllBytes(local & "/pack/c.bin", bytes)
        Assert.That(ftp.uploadDir(local & "/pack", "*", True), Iz.True)
        Assert.That(File.ReadAllBytes(remote & "/pack/c.bin"), Iz.EqualTo(bytes))
    End Sub

    <Test>
    Public Sub RenamesAndDeletes()
        File.WriteAllText(local & "/a.txt", "a")
        File.WriteAllText(local & "/b.txt", "b")
        ' And, not AndAlso, so both uploads run even if the first fails.
        Assert.That(ftp.uploadFile(local & "/a.txt", True) And ftp.uploadFile(local & "/b.txt", True), Iz.True)
        Dim renamed As Boolean
        ' Over an existing name only with overwrite.
        Assert.That(ftp.rename("b.txt", "a.txt", False, renamed), Iz.True)
        Assert.That(renamed, Iz.False)
        Assert.That(ftp.rename("c.txt", "a.txt", False, renamed), Iz.True)
        Assert.That(renamed, Iz.True)
        Assert.That(File.ReadAllText(remote & "/c.txt"), Iz.EqualTo("a"))
        Assert.That(ftp.deleteFile("c.txt"), Iz.True)
        Assert.That(File.Exists(remote & "/c.txt"), Iz.False)
        Assert.That(ftp.fileExists("b.txt"), Iz.True)
    End Sub

    <Test>
    Public Sub WrongInputFailsCleanly()
        ' A failed download must leave no empty local file behind.
        Assert.That(ftp.downloadFile(local, "none.txt", False, True, False), Iz.False)
        Assert.That(File.Exists(local & "/none.txt"), Iz.False)
        Assert.That(ftp.deleteFile("none.txt"), Iz.False)
        Assert.That(ftp.deleteDir("none"), Iz.False)
        Assert.That(ftp.changeDir("none"), Iz.False)
        ' A second client whose login is refused; commands sent after that must fail too.
        Dim other As New PD_WinNetFTP
        other.setConnection("127.0.0.1", "vptest", "wrong")
        Assert.That(other.login(), Iz.False)
        Assert.That(other.makeDir("x"), Iz.False)
    End Sub

End Class
