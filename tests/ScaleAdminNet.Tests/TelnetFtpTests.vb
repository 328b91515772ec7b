''' <summary>
''' Telnet console and FTP transfer with scale 10001 of the stand-in that stubs/scales.sh starts:
''' console on 10.77.0.11 port 23, FTP user and password "scale" on the folder /tmp/scalesim/ftp.
''' </summary>
Public Class TelnetFtpTests
    Private Const FtpFolder As String = "/tmp/scalesim/ftp"

    ''' <summary>Types into the window as the keyboard does: through the form's KeyPress.</summary>
    Private Class TypingTelnet
        Inherits frmTelnet
        ''' <summary>
        ''' OnKeyPress is protected, so this subclass exists to reach it. Each character is raised
        ''' as its own KeyPress, the same way keyboard input reaches the form.
        ''' </summary>
        Sub Type(ByVal keys As String)
            For Each c As Char In keys
                OnKeyPress(New KeyPressEventArgs(c))
            Next
        End Sub
    End Class

    <Fact>
    Public Sub Telnet_ShowsGreetingSendsTypedLineAndErases()
        Dim f As New TypingTelnet With {.Tag = "1;999;10.77.0.11"}
        Try
            f.Show()
            Assert.True(WaitFor(Function() f.RTB.Text.Contains("(SE-100) console")))
            ' The backspace erases the "x", so the line sent on Enter is "info". The next asserts
            ' check the reply, the echoed line, and that the erased text does not remain in the
            ' window.
            f.Type("infx" & ChrW(8) & "o" & vbCr)
            Assert.True(WaitFor(Function() f.RTB.Text.Contains("serial 10001, type SE-100")))
            Assert.Contains("> info" & vbLf & "serial 10001", f.RTB.Text)
            Assert.DoesNotContain("infx", f.RTB.Text)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>A console on 127.0.0.1 port 23 for what the stand-in's console does not send.</summary>
    Private Shared Function Listen() As System.Net.Sockets.TcpListener
        ' The form is expected to connect to port 23 of the address in its Tag. ReuseAddress lets
        ' the next test bind the port again right after the previous listener stops.
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 23)
        l.Server.SetSocketOption(System.Net.Sockets.SocketOptionLevel.Socket, System.Net.Sockets.SocketOptionName.ReuseAddress, True)
        l.Start()
        Return l
    End Function

    <Fact>
    Public Sub Telnet_AnswersOptionsAndShowsPlusAndUmlaut()
        Dim l As System.Net.Sockets.TcpListener = Listen()
        Dim f As New frmTelnet With {.Tag = "1;999;127.0.0.1"}
        Try
            f.Show()
            ' This blocks until the form, during Show, has connected.
            Dim st As System.Net.Sockets.NetworkStream = l.AcceptTcpClient().GetStream()
            ' DO terminal type, WILL echo, then "A+B" and a Latin-1 umlaut.
            st.Write(New Byte() {255, 253, 24, 255, 251, 1, 65, 43, 66, 228}, 0, 10)
            ' The negotiation bytes must not appear in the text, and byte 228 must show as "ä".
            Assert.True(WaitFor(Function() f.RTB.Text = "A+B" & ChrW(228), 5), f.RTB.Text)
            Dim answer(5) As Byte
            ' The timeout makes a missing negotiation answer fail the test instead of hanging it.
            st.ReadTimeout = 2000
            For i As Integer = 0 To 5
                answer(i) = st.ReadByte()
            Next
            ' By the telnet protocol these are WONT terminal type and DO echo, so the form refuses
            ' the first option and accepts the second.
            Assert.Equal(New Byte() {255, 252, 24, 255, 253, 1}, answer)
        Finally
            f.Close()
            l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Telnet_ClosesWhileDataArrives()
        Dim l As System.Net.Sockets.TcpListener = Listen()
        Dim f As New frmTelnet With {.Tag = "1;999;127.0.0.1"}
        ' The timer ticks only while WaitFor pumps events. It closes the form 300 ms after the
        ' 20000 bytes start arriving, so Close runs while the form is still taking in data.
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    closer.Stop()
                                    f.Close()
                                End Sub
        Try
            f.Show()
            l.AcceptTcpClient().GetStream().Write(System.Text.Encoding.ASCII.GetBytes(New String("x"c, 20000)), 0, 20000)
            closer.Start()
            ' IsDisposed becoming true shows that Close finished during the burst.
            Assert.True(WaitFor(Function() f.IsDisposed, 5))
        Finally
            l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Telnet_WithoutAddressCloses()
        ' The third field of the Tag is empty, so the form has no host and is expected to close
        ' itself.
        Dim f As New frmTelnet With {.Tag = "1;999;"}
        f.Show()
        Assert.True(WaitFor(Function() f.IsDisposed, 5))
    End Sub

    <Fact>
    Public Sub Telnet_ConnectsOnceTheHostAnswers()
        Dim f As New frmTelnet With {.Tag = "1;999;127.0.0.1"}
        Dim l As System.Net.Sockets.TcpListener = Nothing
        Try
            f.Show()
            ' The listener starts only after Show, so the accept completes only if the form keeps
            ' trying after its first attempt finds nothing.
            l = Listen()
            Dim accepting As Threading.Tasks.Task = l.AcceptTcpClientAsync()
            Assert.True(WaitFor(Function() accepting.IsCompleted, 5))
        Finally
            f.Close()
            If l IsNot Nothing Then l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Telnet_UnreachableHostLeavesTheWindowResponsive()
        ' Nothing answers at 10.77.0.99: the load handler's connect fails after a few seconds.
        Dim f As New frmTelnet With {.Tag = "1;999;10.77.0.99"}
        Try
            ' The loop pumps events for at least 200 ms. Finishing under 1500 ms shows the slow
            ' connect is not blocking the UI thread.
            f.Show()
            Dim sw As Stopwatch = Stopwatch.StartNew()
            For i As Integer = 1 To 20
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Next
            Assert.True(sw.ElapsedMilliseconds < 1500, sw.ElapsedMilliseconds & " ms")
            Assert.True(f.Visible)
        Finally
            f.Close()
        End Try
    End Sub

    Private Function ShowFtp(ByVal password As String) As frmFTP
        idLanguage = 1
        NewWorkingFile()
        Dim f As New frmFTP With {.Tag = "1;998;10.77.0.11"}
        f.Show()
        f.txtUser.Text = "scale"
        f.txtPassword.Text = password
        Return f
    End Function

    <Fact>
    Public Sub Ftp_UploadsAndDownloadsWithProgress()
        ' A unique folder and file name keep this run's file apart from anything else in the
        ' shared FTP folder.
        Dim up As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ftp-" & Guid.NewGuid.ToString("N"))).FullName
        Dim down As String = up & "-down", name As String = Path.GetFileName(up) & ".txt"
        File.WriteAllText(Path.Combine(up, name), New String("x"c, 300))
        Dim f As frmFTP = ShowFtp("scale")
        Try
            f.txtLocal.Text = up
            f.btnUploadAll.PerformClick()
            Assert.Equal(300, New FileInfo(Path.Combine(FtpFolder, name)).Length)
            Assert.Equal(100, f.pbOverall.Value)
            f.txtLocal.Text = down
            f.btnDownloadAll.PerformClick()
            Assert.Equal(300, New FileInfo(Path.Combine(down, name)).Length)
            Assert.Equal(100, f.pbOverall.Value)
            ' The file is deleted so the single-file download has to bring it back.
            File.Delete(Path.Combine(down, name))
            f.txtFile.Text = name
            f.btnDownloadSingle.PerformClick()
            Assert.Equal(300, New FileInfo(Path.Combine(down, name)).Length)
            Assert.Equal(100, f.pbFile.Value)
        Finally
            f.Close()
            File.Delete(Path.Combine(FtpFolder, name))
        End Try
    End Sub

    <Fact>
    Public Sub Ftp_WrongPasswordShowsTheError()
        Dim f As frmFTP = ShowFtp("wrong")
        f.btnDownloadAll.PerformClick()
        ' The status starts with text 35 of the loaded language followed by a colon.
        Assert.StartsWith(texte(35) & ": ", f.lblStatus.Text)
        f.Close()
    End Sub
End Class
