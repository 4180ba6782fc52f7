Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports Xunit

' VersionChecker.exe (a copy, run by Mono) asks a page served here on 127.0.0.1 for an update.
Public Class VersionCheckerTests

    ' Serves (HTTP/1.0) pageBody ("{0}" = this server's address) for /version.php and a script that writes the
    ' marker for any other path; returns the paths the program requested.
    Private Shared Function RunVersionChecker(ByVal dir As String, ByVal pageBody As String) As List(Of String)
        ' Port 0 lets the system pick a free port, which the next lines read back to build the
        ' base address.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim address As String = "http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port & "/"
        ' The server thread fills this list, and the caller reads it only after Join, so every
        ' request has been added by then.
        Dim seen As New List(Of String)
        Dim server As New Thread(Sub()
                                     Try
                                         Do
                                             Using client As TcpClient = listener.AcceptTcpClient()
                                                 Dim reader As New StreamReader(client.GetStream())
                                                 ' The second space-separated token of a request line
                                                 ' such as "GET /version.php?3.4.5 HTTP/1.1" is the
                                                 ' target.
                                                 Dim target As String = reader.ReadLine().Split(" "c)(1)
                                                 ' This skips headers up to the blank line. If the
                                                 ' connection closes early, the Nothing from ReadLine
                                                 ' compares equal to "" in VB, so the loop still
                                                 ' ends.
                                                 Do While reader.ReadLine() <> "" : Loop
                                                 seen.Add(target)
                                                 Dim body As String = If(target.StartsWith("/version.php"), String.Format(pageBody, address), "#!/bin/sh" & vbLf & "echo launched > " & dir & "/marker" & vbLf)
                                                 ' No Content-Length is sent; with HTTP/1.0, the body
                                                 ' ends when End Using closes the connection.
                                                 Dim bytes As Byte() = Encoding.UTF8.GetBytes("HTTP/1.0 200 OK" & vbCrLf & vbCrLf & body)
                                                 client.GetStream().Write(bytes, 0, bytes.Length)
                                             End Using
                                         Loop
                                     Catch ex As SocketException ' the listener stopped
                                     End Try
                                 End Sub)
        server.Start()

        ' A copy of the program with its own machine registry (installed version 3.4.5) and user.config.
        Dim app As String = Path.Combine(dir, "app")
        Directory.CreateDirectory(app)
        Dim bin As String = Path.GetDirectoryName(GetType(VersionCheckerTests).Assembly.Location)
        ' The program is copied into a fresh folder per test, so its path, and with it the config
        ' hash, differs every run.
        For Each f As String In {"VersionChecker.exe", "ESELLERATECONTROL350Lib.dll"}
            File.Copy(Path.Combine(bin, f), Path.Combine(app, f))
        Next
        Dim exe As String = Path.Combine(app, "VersionChecker.exe")
        Dim key As String = Path.Combine(dir, "reg/LocalMachine/software/telmevio/associate")
        Directory.CreateDirectory(key)
        ' The version 3.4.5 is what the program sends back as the query, giving
        ' "/version.php?3.4.5".
        File.WriteAllText(Path.Combine(key, "values.xml"), "<values><value name=""Version"" type=""string"">3.4.5</value></values>")
        ' Mono keeps the user.config under <local data>/<company>/<exe>_Url_<sha1 of the exe's URL>/.
        Dim hash As String = BitConverter.ToString(SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes(New Uri(exe).AbsoluteUri))).Replace("-", "").ToLower()
        ' This folder sits under the directory later given as XDG_DATA_HOME, which is where the
        ' child looks for it.
        Dim cfg As String = Path.Combine(dir, "data/TelmeVio/VersionChecker.exe_Url_" & hash)
        Directory.CreateDirectory(cfg)
        File.WriteAllText(Path.Combine(cfg, "user.config"), "<configuration><configSections>" &
            "<sectionGroup name=""userSettings"" type=""System.Configuration.UserSettingsGroup, System"">" &
            "<section name=""VersionChecker.My.MySettings"" type=""System.Configuration.ClientSettingsSection, System"" allowExeDefinition=""MachineToLocalUser"" />" &
            "</sectionGroup></configSections><userSettings><VersionChecker.My.MySettings><setting name=""UpdateURL"" serializeAs=""String""><value>" &
            address & "version.php</value></setting></VersionChecker.My.MySettings></userSettings></configuration>")

        Dim psi As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(dir, "reg")
        psi.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(dir, "data")
        ' Temporary files the child creates land in the test folder, where the empty-answer test
        ' checks for a download folder.
        psi.EnvironmentVariables("TMPDIR") = dir
        Using p As Process = Process.Start(psi)
            ' A hung child is killed after 30 seconds and the test fails; otherwise it must exit
            ' with code 0.
            If Not p.WaitForExit(30000) Then p.Kill() : Assert.Fail("VersionChecker.exe did not exit")
            Assert.Equal(0, p.ExitCode)
        End Using
        ' Stop releases the server thread from Accept, and Join waits for it, so the returned list
        ' is complete.
        listener.Stop()
        server.Join()
        Return seen
    End Function

    Private Shared Function NewDir() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "vc" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    <Fact>
    Public Sub UpdateNamedByTheServiceIsFetchedAndLaunched()
        Dim dir As String = NewDir()
        Dim seen As List(Of String) = RunVersionChecker(dir, "{0}update.sh" & vbLf)
        ' Exactly two requests are expected, in this order: the check with the installed version,
        ' then the update the page named.
        Assert.Equal({"/version.php?3.4.5", "/update.sh"}, seen)
        Dim waited As Integer = 0
        ' The update may run after the program exits, so the test polls every 100 ms for up to 5
        ' seconds for the marker.
        Do While Not File.Exists(Path.Combine(dir, "marker")) AndAlso waited < 5000
            Thread.Sleep(100) : waited += 100
        Loop
        Assert.True(File.Exists(Path.Combine(dir, "marker")), "the update was not launched")
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub EmptyAnswerMeansNoUpdate()
        Dim dir As String = NewDir()
        ' An empty page must lead to the check request alone, with nothing downloaded.
        Assert.Equal({"/version.php?3.4.5"}, RunVersionChecker(dir, ""))
        Assert.False(Directory.Exists(Path.Combine(dir, "eSellerate")))
        Directory.Delete(dir, True)
    End Sub

End Class
