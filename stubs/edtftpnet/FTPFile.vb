' Small replacement for the FTP library that clsDataManager uses, built on FluentFTP.
' One entry of a server directory listing, as FTPConnection.GetFileInfos returns it.
Public Class FTPFile
    Private _name As String
    Private _size As Long
    Private _dir As Boolean

    Friend Sub New(name As String, size As Long, dir As Boolean)
        _name = name
        _size = size
        _dir = dir
    End Sub

    ''' <summary>Bare name of the entry in its directory.</summary>
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Size in bytes.</summary>
    Public ReadOnly Property Size() As Long
        Get
            Return _size
        End Get
    End Property

    ''' <summary>True for a directory.</summary>
    Public ReadOnly Property Dir() As Boolean
        Get
            Return _dir
        End Get
    End Property
End Class
