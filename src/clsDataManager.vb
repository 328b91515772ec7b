' Moves files between a local folder and an FTP server through an edtFTPnet FTPConnection, and
' reports progress through the statusChanged event. clsDataManager keeps one ftpStatusArgs
' instance for its whole life. Each transfer method connects if needed, resets that instance and
' fills in the overall and per-file sizes. The connection's Downloading/Uploading,
' BytesTransferred and Downloaded/Uploaded handlers then update it and raise the event. Every
' transfer method closes the connection in its Finally block and reports ftp_disconnected, so the
' next call reconnects; transfers run on the calling thread, and DoEvents calls let the UI repaint
' during them.
Imports EnterpriseDT.Net.Ftp 'from edtftpnet.dll
Imports System.IO
Public Class ftpStatusArgs
    Enum ftpStatus
        ftp_disconnected = 1
        ftp_connecting = 2
        ftp_connected = 3
        ftp_downloading = 4
        ftp_downloadDone = 5
        ftp_uploading = 6
        ftp_uploadDone = 7
        ftp_retrieveList = 8
        ftp_Error = 99
    End Enum
    Sub New(host As String)
        Me.host = host
    End Sub
    ''' <summary>
    ''' Clears only the sizes, counters and cached percentages; host and status keep their values.
    ''' </summary>
    Sub reset()
        fileName = ""
        fileSize = 0
        overallSize = 0
        partBytesTransferred = 0
        overallBytesTransferred = 0
        _partProgress = 0
        _overallProgress = 0
    End Sub
    Public host As String
    Public fileName As String
    Public fileSize As Int64
    Public overallSize As Int64
    Public partBytesTransferred As Int64
    Public overallBytesTransferred As Int64

    Private _partProgress As Int32
    Private _overallProgress As Int32


    Public ReadOnly Property partProgress() As Int64
        Get
            Try
                ' Percent of the current file: a fileSize of 2000 with 500 bytes transferred gives
                ' 100 / 2000 * 500 = 25. A zero fileSize gives a non-finite quotient that cannot
                ' convert to Int64, and the Catch returns 0.
                Dim progress As Int64 = Math.Round(100 / fileSize * partBytesTransferred)
                If progress > 100 Then progress = 100
                If progress < 0 Then progress = 0
                ' Assigning to the property name inside its getter sets the value the getter
                ' returns.
                partProgress = progress
            Catch

                Return 0
            End Try
        End Get

    End Property

    Public ReadOnly Property overallProgress() As Int64
        Get
            Try

                ' Counts finished files plus the running count of the current one: an overallSize
                ' of 10000, with 4000 done and 1000 of the current file, gives 50.
                Dim progress As Int64 = Math.Round(100 / Me.overallSize * (Me.overallBytesTransferred + Me.partBytesTransferred))
                If progress > 100 Then progress = 100
                If progress < 0 Then progress = 0
                overallProgress = progress
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property
    Public status As ftpStatus


End Class
Public Class clsDataManager

    Private ftpHost As String               'ftp host name
    Private user As String                  'ftp user name
    Private pwd As String                   'ftp password
    ''' <summary>
    ''' The single status object passed with every statusChanged event; handlers receive the same
    ''' instance each time.
    ''' </summary>
    Private eArgs As ftpStatusArgs             'object containing connection parameters
    Public Event statusChanged(ByVal sender As Object, ByVal e As ftpStatusArgs)


    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive the connection's transfer events.
    ''' </summary>
    Private WithEvents ftp As FTPConnection ' ftp connector

    Public Local_DIR As String = Application.StartupPath   'local directory on PC
    Public Remote_DIR As String = "\"    'remote directory on server

    Public Sub New(ByVal host As String, ByVal user As String, ByVal pwd As String)
        eArgs = New ftpStatusArgs(host)

        eArgs.status = ftpStatusArgs.ftpStatus.ftp_disconnected
        'Initialize the ftp credentials held by the this instance
        ftpHost = host
        Me.user = user
        Me.pwd = pwd


        'Create an instance of the ftp connection
        ftp = New FTPConnection
    End Sub

    Public Sub connectServer()
        'Set the ftp parameters
        ftp.UserName = Me.user
        ftp.Password = Me.pwd
        ftp.ServerAddress = ftpHost
        ftp.ServerDirectory = Remote_DIR
        'Connect to the ftp
        ftp.Connect()
    End Sub

    Public Sub downloadProgram(Optional destination As String = "")
        If destination = "" Then destination = Local_DIR
        If ftp.IsConnected = False Then
            connectServer()
        End If

        eArgs.reset()

        eArgs.status = ftpStatusArgs.ftpStatus.ftp_retrieveList
        RaiseEvent statusChanged(Me, eArgs)
        ftp.ServerDirectory = Remote_DIR ' our working directory

        Try
            Dim afiles() As FTPFile = ftp.GetFileInfos ' retrieve all files in folder
            Dim overallBytes As Int64               ' total directory size
            'calculate total directory size
            For Each file In afiles
                If file.Dir = False Then
                    overallBytes += file.Size
                End If
            Next
            eArgs.overallSize = overallBytes
            For Each file In afiles

                If file.Dir = False Then
                    'download
                    eArgs.fileSize = file.Size
                    Dim fileToSave As String = Path.Combine(destination, file.Name)
                    ' A listed name that resolves outside destination, such as one containing ..\,
                    ' is not downloaded.
                    If isInsideFolder(destination, fileToSave) Then
                        ftp.DownloadFile(fileToSave, file.Name)
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Next

        Catch ex As Exception
            Throw ex
        Finally
            'disconnect ftp
            ftp.Close()
            ' Runs after success or failure, so listeners see every transfer end with
            ' ftp_disconnected.
            eArgs.status = ftpStatusArgs.ftpStatus.ftp_disconnected
            RaiseEvent statusChanged(Me, eArgs)
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as downloadProgram: each plain file in Remote_DIR is downloaded into destination,
    ''' or into Local_DIR when none is given.
    ''' </summary>
    Public Sub downloadAll(Optional destination As String = "")

        If destination = "" Then destination = Local_DIR
        If ftp.IsConnected = False Then
            connectServer()
        End If

        eArgs.reset()

        eArgs.status = ftpStatusArgs.ftpStatus.ftp_retrieveList
        RaiseEvent statusChanged(Me, eArgs)
        ftp.ServerDirectory = Remote_DIR ' our working directory

        Try
            Dim afiles() As FTPFile = ftp.GetFileInfos ' retrieve all files in folder
            Dim overallBytes As Int64               ' total directory size
            For Each file In afiles
                If file.Dir = False Then overallBytes += file.Size
            Next
            eArgs.overallSize = overallBytes
            For Each file In afiles

                If file.Dir = False Then
                    'download
                    eArgs.fileSize = file.Size
                    Dim fileToSave As String = Path.Combine(destination, file.Name)
                    If isInsideFolder(destination, fileToSave) Then
                        ftp.DownloadFile(fileToSave, file.Name)
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Next

        Catch ex As Exception
            Throw ex
        Finally
            'disconnect ftp
            ftp.Close()
            eArgs.status = ftpStatusArgs.ftpStatus.ftp_disconnected
            RaiseEvent statusChanged(Me, eArgs)
        End Try
    End Sub

    ''' <summary>
    ''' Uploads the files directly in source to Remote_DIR under their own names; Directory.GetFiles
    ''' with one argument does not descend into subfolders. With no Catch, a failure propagates
    ''' after the Finally has closed the connection.
    ''' </summary>
    Public Sub uploadALL(Optional source As String = "")

        If source = "" Then source = Local_DIR

        If ftp.IsConnected = False Then
            connectServer()
        End If

        eArgs.reset()
        eArgs.status = ftpStatusArgs.ftpStatus.ftp_uploading
        RaiseEvent statusChanged(Me, eArgs)

        ftp.ServerDirectory = Remote_DIR ' our working directory

        Try
            For Each fi As String In Directory.GetFiles(source)
                ' overallSize grows from the 0 that reset left, summing every file length before
                ' any upload starts.
                eArgs.overallSize += New FileInfo(fi).Length
            Next
            For Each fi As String In Directory.GetFiles(source)
                Dim currFileInfo As New FileInfo(fi)
                eArgs.fileSize = currFileInfo.Length

                ftp.UploadFile(fi, Path.GetFileName(fi))
                System.Windows.Forms.Application.DoEvents()
            Next


        Finally
            'disconnect ftp
            ftp.Close()
            eArgs.status = ftpStatusArgs.ftpStatus.ftp_disconnected
            RaiseEvent statusChanged(Me, eArgs)
        End Try

    End Sub


    ''' <summary>
    ''' Uploads one local file to the server root under its file name, so the overall and per-file
    ''' sizes are both its length.
    ''' </summary>
    Public Sub uploadSingle(fi As String)
        If ftp.IsConnected = False Then
            connectServer()
        End If
        eArgs.reset()

        eArgs.status = ftpStatusArgs.ftpStatus.ftp_uploading
        RaiseEvent statusChanged(Me, eArgs)

        ftp.ServerDirectory = "/" ' current dir

        Try
            Dim currFileInfo As New FileInfo(fi)
            eArgs.overallSize = currFileInfo.Length

            currFileInfo = New FileInfo(fi)
            eArgs.fileSize = currFileInfo.Length

            ftp.UploadFile(fi, Path.GetFileName(fi))

        Finally
            'disconnect ftp
            ftp.Close()
            eArgs.status = ftpStatusArgs.ftpStatus.ftp_disconnected
            RaiseEvent statusChanged(Me, eArgs)
        End Try

    End Sub

    Public Sub downloadSingle(fi As String)
        If ftp.IsConnected = False Then
            connectServer()
        End If
        eArgs.reset()
        ' reset does not touch status, so this event still carries the status left by the previous
        ' operation.
        RaiseEvent statusChanged(Me, eArgs)

        ftp.ServerDirectory = "/" ' current dir

        Try

            ' The size comes from the listing of the server root; a name not listed there gives 0.
            eArgs.overallSize = ftp.GetFileInfos.Where(Function(f) f.Name = fi).Sum(Function(f) f.Size)
            eArgs.fileSize = eArgs.overallSize
            ' The remote name is used as given, relative to Local_DIR.
            Dim destination As String = Path.Combine(Local_DIR, fi)
            ftp.DownloadFile(destination, fi)
            Application.DoEvents()
        Catch ex As Exception
            Throw ex

        Finally
            ftp.Close()
            eArgs.status = ftpStatusArgs.ftpStatus.ftp_disconnected
            RaiseEvent statusChanged(Me, eArgs)
        End Try
    End Sub

    ''' <summary>
    ''' Tells whether target resolves to a path inside folder, comparing case-insensitively. Both
    ''' paths are made absolute, and a trailing separator is added to the folder so that C:\dl does
    ''' not accept C:\dlx\a.txt. Example: folder C:\dl and target C:\dl\..\a.txt resolve to C:\dl\
    ''' and C:\a.txt, so the result is False. A path that GetFullPath rejects lands in the Catch and
    ''' also gives False.
    ''' </summary>
    Private Shared Function isInsideFolder(folder As String, target As String) As Boolean
        Try
            If String.IsNullOrEmpty(folder) Then folder = "."
            Dim baseFull As String = Path.GetFullPath(folder)
            If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                baseFull &= Path.DirectorySeparatorChar
            End If
            Dim targetFull As String = Path.GetFullPath(target)
            Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    Private Sub ftp_BytesTransferred(sender As Object, e As EnterpriseDT.Net.Ftp.BytesTransferredEventArgs) Handles ftp.BytesTransferred

        Try

            ' The status stays as ftp_Downloading or ftp_Uploading set it.
            ' Assigned, not added: the code treats ByteCount as the running count for the current
            ' file.
            eArgs.partBytesTransferred = e.ByteCount
            RaiseEvent statusChanged(Me, eArgs)

            System.Windows.Forms.Application.DoEvents()
        Catch
        End Try

    End Sub
    Private Sub ftp_Downloaded(sender As Object, e As FTPFileTransferEventArgs) Handles ftp.Downloaded

        ' Adds the whole size recorded for the finished file, not a byte count taken from the
        ' event.
        eArgs.overallBytesTransferred += eArgs.fileSize


        RaiseEvent statusChanged(Me, eArgs)
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub ftp_Downloading(sender As Object, e As FTPFileTransferEventArgs) Handles ftp.Downloading
        ' Status and file name are set here, at the start of each file, so the BytesTransferred
        ' events that follow report them.
        eArgs.status = ftpStatusArgs.ftpStatus.ftp_downloading
        eArgs.fileName = e.RemoteFile
        RaiseEvent statusChanged(Me, eArgs)
        Try
            System.Windows.Forms.Application.DoEvents()
        Catch
        End Try
    End Sub
    Private Sub ftp_Uploaded(sender As Object, e As FTPFileTransferEventArgs) Handles ftp.Uploaded
        ' As with downloads, fileSize was set just before UploadFile.
        eArgs.overallBytesTransferred += eArgs.fileSize


        RaiseEvent statusChanged(Me, eArgs)
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub ftp_Uploading(sender As Object, e As FTPFileTransferEventArgs) Handles ftp.Uploading
        eArgs.status = ftpStatusArgs.ftpStatus.ftp_uploading
        eArgs.fileName = e.RemoteFile
        RaiseEvent statusChanged(Me, eArgs)
        Try
            System.Windows.Forms.Application.DoEvents()
        Catch
        End Try
    End Sub

End Class
