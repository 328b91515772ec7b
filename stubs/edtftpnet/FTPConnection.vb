' Small replacement for the FTP library that clsDataManager uses, built on FluentFTP.
' Only what clsDataManager calls: connect with credentials, change the server directory, list it,
' download and upload one file with progress events, close. The FTP work is FluentFTP's FtpClient.
Imports FluentFTP
Imports FluentFTP.Exceptions

Public Class FTPConnection
    Private client As FtpClient
    Private _serverDirectory As String = ""

    ''' <summary>Raised while a file moves; ByteCount counts the bytes of that file so far.</summary>
    Public Event BytesTransferred(sender As Object, e As BytesTransferredEventArgs)
    Public Event Downloading(sender As Object, e As FTPFileTransferEventArgs)
    Public Event Downloaded(sender As Object, e As FTPFileTransferEventArgs)
    Public Event Uploading(sender As Object, e As FTPFileTransferEventArgs)
    Public Event Uploaded(sender As Object, e As FTPFileTransferEventArgs)

    Public Property UserName As String
    Public Property Password As String
    Public Property ServerAddress As String

    ''' <summary>
    ''' Working directory on the server ("\" is taken as "/"). Set before Connect it is entered when
    ''' connecting; set while connected it is entered at once.
    ''' </summary>
    Public Property ServerDirectory As String
        Get
            Return _serverDirectory
        End Get
        Set(value As String)
            _serverDirectory = value
            If IsConnected AndAlso value <> "" Then client.SetWorkingDirectory(ftpPath(value))
        End Set
    End Property

    Public ReadOnly Property IsConnected As Boolean
        Get
            Return client IsNot Nothing AndAlso client.IsConnected
        End Get
    End Property

    ''' <summary>Connects and logs in; throws on a refused connection or a failed login.</summary>
    Public Sub Connect()
        Close()
        client = New FtpClient(ServerAddress, UserName, Password)
        Try
            client.Connect()
            If _serverDirectory <> "" Then client.SetWorkingDirectory(ftpPath(_serverDirectory))
        Catch
            Close()
            Throw
        End Try
    End Sub

    ''' <summary>Entries of the current server directory.</summary>
    Public Function GetFileInfos() As FTPFile()
        Dim items() As FtpListItem = client.GetListing()
        Dim files(items.Length - 1) As FTPFile
        For i As Integer = 0 To items.Length - 1
            files(i) = New FTPFile(items(i).Name, items(i).Size, items(i).Type = FtpObjectType.Directory)
        Next
        Return files
    End Function

    ''' <summary>Copies remoteFile (relative to the server directory) to localPath, replacing it.</summary>
    Public Sub DownloadFile(localPath As String, remoteFile As String)
        RaiseEvent Downloading(Me, New FTPFileTransferEventArgs(remoteFile))
        checkStatus(client.DownloadFile(localPath, ftpPath(remoteFile), FtpLocalExists.Overwrite, FtpVerify.None, AddressOf progress), remoteFile)
        RaiseEvent Downloaded(Me, New FTPFileTransferEventArgs(remoteFile))
    End Sub

    ''' <summary>Copies localPath to remoteFile (relative to the server directory), replacing it.</summary>
    Public Sub UploadFile(localPath As String, remoteFile As String)
        RaiseEvent Uploading(Me, New FTPFileTransferEventArgs(remoteFile))
        checkStatus(client.UploadFile(localPath, ftpPath(remoteFile), FtpRemoteExists.Overwrite, False, FtpVerify.None, AddressOf progress), remoteFile)
        RaiseEvent Uploaded(Me, New FTPFileTransferEventArgs(remoteFile))
    End Sub

    Public Sub Close()
        If client IsNot Nothing Then client.Dispose()
        client = Nothing
    End Sub

    Private Sub progress(p As FtpProgress)
        RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs(p.TransferredBytes))
    End Sub

    Private Shared Sub checkStatus(status As FtpStatus, remoteFile As String)
        If status <> FtpStatus.Success Then Throw New FtpException("Transfer of " & remoteFile & " failed: " & status.ToString())
    End Sub

    Private Shared Function ftpPath(path As String) As String
        Return path.Replace("\", "/")
    End Function
End Class
