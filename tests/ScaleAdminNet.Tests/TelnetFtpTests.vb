''' <summary>
''' Telnet console and FTP transfer with scale 10001 of the stand-in that stubs/scales.sh starts:
''' console on 10.77.0.11 port 23, FTP user and password "scale" on the folder /tmp/scalesim/ftp.
''' </summary>
Public Class TelnetFtpTests
    Private Const FtpFolder As String = "/tmp/scalesim/ftp"

    ''' <summary>Types into the window as the keyboard does: through the form's KeyPress.</summary>
    Private Class TypingTelnet
        Inherits frmTelnet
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
            f.Type("infx" & ChrW(8) & "o" & vbCr)
            Assert.True(WaitFor(Function() f.RTB.Text.Contains("serial 10001, type SE-100")))
            Assert.Contains("> info" & vbLf & "serial 10001", f.RTB.Text)
            Assert.DoesNotContain("infx", f.RTB.Text)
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
        Assert.StartsWith(texte(35) & ": ", f.lblStatus.Text)
        f.Close()
    End Sub
End Class
