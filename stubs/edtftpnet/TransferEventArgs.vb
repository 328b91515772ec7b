' Small replacement for the FTP library that clsDataManager uses, built on FluentFTP.
' Arguments of FTPConnection's transfer events.

''' <summary>Progress of the current file: ByteCount is the count of bytes moved so far for that file.</summary>
Public Class BytesTransferredEventArgs
    Inherits EventArgs
    Private _byteCount As Long

    Friend Sub New(byteCount As Long)
        _byteCount = byteCount
    End Sub

    Public ReadOnly Property ByteCount() As Long
        Get
            Return _byteCount
        End Get
    End Property
End Class

''' <summary>Start or end of one file's download or upload.</summary>
Public Class FTPFileTransferEventArgs
    Inherits EventArgs
    Private _remoteFile As String

    Friend Sub New(remoteFile As String)
        _remoteFile = remoteFile
    End Sub

    ''' <summary>The remote file name as the caller gave it.</summary>
    Public ReadOnly Property RemoteFile() As String
        Get
            Return _remoteFile
        End Get
    End Property
End Class
