''' <summary>
''' FTP transfers with one scale (Tag "idscale;998;ipaddress"). Each transfer creates its own
''' clsDataManager with the user, password and folders shown, and shows what statusChanged reports.
''' </summary>
Public Class frmFTP
    Private WithEvents dm As clsDataManager
    Private IP As String

    Private Sub frmFTP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        translate_form(Me)
        Me.Text = texte(27) & ": " & Me.Text
        IP = Split(Me.Tag, ";", 3)(2)
        dm = New clsDataManager(IP, "", "")
        txtLocal.Text = dm.Local_DIR
        txtRemote.Text = dm.Remote_DIR
    End Sub

    Private Sub btnDownloadProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownloadProgram.Click
        transfer(Sub() dm.downloadProgram(txtLocal.Text))
    End Sub

    Private Sub btnDownloadAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownloadAll.Click
        transfer(Sub() dm.downloadAll(txtLocal.Text))
    End Sub

    Private Sub btnUploadAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUploadAll.Click
        transfer(Sub() dm.uploadALL(txtLocal.Text))
    End Sub

    Private Sub btnUploadSingle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUploadSingle.Click
        transfer(Sub() dm.uploadSingle(IO.Path.Combine(txtLocal.Text, txtFile.Text)))
    End Sub

    Private Sub btnDownloadSingle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownloadSingle.Click
        transfer(Sub() dm.downloadSingle(txtFile.Text))
    End Sub

    ''' <summary>
    ''' A failed connect or transfer throws without a status event, so its message is shown here.
    ''' </summary>
    Private Sub transfer(ByVal run As Action)
        dm = New clsDataManager(IP, txtUser.Text, txtPassword.Text)
        dm.Local_DIR = txtLocal.Text
        dm.Remote_DIR = txtRemote.Text
        lblStatus.Text = ""
        pbFile.Value = 0
        pbOverall.Value = 0
        Try
            run()
        Catch ex As Exception
            lblStatus.Text = texte(35) & ": " & ex.Message
        End Try
    End Sub

    Private Sub dm_statusChanged(ByVal sender As Object, ByVal e As ftpStatusArgs) Handles dm.statusChanged
        lblStatus.Text = Replace(e.status.ToString, "ftp_", "") & " " & e.fileName
        pbFile.Value = e.partProgress
        pbOverall.Value = e.overallProgress
    End Sub
End Class
