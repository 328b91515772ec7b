''' <summary>
''' Carries the inputs, progress counters and results of asynchronous database work: queries,
''' inserts, dumps and restores. asyncConnectionArguments holds the connection settings (database,
''' password, user, ip), and every argument class inherits them. Each argument class adds the SQL
''' text or a dump file name, plus a runIfDone delegate of a clsDBconnector delegate type. The
''' progress classes pair their counters and errors list with the delegate that reports them. Each
''' result object carries the delegate that is to receive it, so the result alone is enough to hand
''' it on.
''' </summary>
Public Class asyncConnectionArguments
    ''' <summary>
    ''' Each setting is both a public field and a property over that field, so a write through
    ''' either is seen by both.
    ''' </summary>
    Public _dataBase As String
    Public _password As String
    Public _user As String
    Public _ip As String

    Public Property dataBase As String
        Get
            Return _dataBase
        End Get
        Set(value As String)
            _dataBase = value
        End Set
    End Property
    Public Property password As String
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property
    Public Property user As String
        Get
            Return _user
        End Get
        Set(value As String)
            _user = value
        End Set
    End Property
    Public Property ip As String
        Get
            Return _ip
        End Get
        Set(value As String)
            _ip = value
        End Set
    End Property
End Class
Public Class asyncQueryArgumentsObject
    Inherits asyncConnectionArguments
    Public _sql As String
    Public _runIfDone As clsDBconnector.asyncQueryLoaded

    Public Property sql As String
        Get
            Return _sql
        End Get
        Set(value As String)
            _sql = value
        End Set
    End Property

    Public Property runIfDone As clsDBconnector.asyncQueryLoaded
        Get
            Return _runIfDone
        End Get
        Set(value As clsDBconnector.asyncQueryLoaded)
            _runIfDone = value
        End Set
    End Property
End Class

Public Class asyncInsertArgumentsObject
    Inherits asyncConnectionArguments
    ''' <summary>
    ''' A list of statements rather than one string; the property returns this same list instance,
    ''' so adding to it changes the arguments object.
    ''' </summary>
    Public _sql As List(Of String)
    Public _runIfDone As clsDBconnector.asyncNonQueryLoaded

    Public Property sql As List(Of String)
        Get
            Return _sql
        End Get
        Set(value As List(Of String))
            _sql = value
        End Set
    End Property

    Public Property runIfDone As clsDBconnector.asyncNonQueryLoaded
        Get
            Return _runIfDone
        End Get
        Set(value As clsDBconnector.asyncNonQueryLoaded)
            _runIfDone = value
        End Set
    End Property
End Class

Public Class MySQLdumpArgumentsObject
    Inherits asyncConnectionArguments

    ''' <summary>
    ''' Dump, restore and insert all report completion through the asyncNonQueryLoaded delegate
    ''' type, the same type asyncInsertResultObject carries.
    ''' </summary>
    Public Property runIfDone As clsDBconnector.asyncNonQueryLoaded

    Public Overridable Property reportEventhandler As clsDBconnector.dumpReportStatus
    Public Property dumpFileName As String

End Class

Public Class MySQLrestoreArgumentsObject
    Inherits asyncConnectionArguments

    Public Property runIfDone As clsDBconnector.asyncNonQueryLoaded

    Public Overridable Property reportEventhandler As clsDBconnector.restoreReportStatus
    Public Property dumpFileName As String


End Class

Public Class MySQLdumpProgressInfo
    Public Property tableName As String
    ''' <summary>
    ''' Per-table counts are Int32, while the totals below are Int64 because they add up every
    ''' table.
    ''' </summary>
    Public Property rowsWritten As Int32
    Public Property tableRows As Int32

    Public Property estimatedOveralltableRows As Int64
    Public Property overallRowsWritten As Int64

    Public Property reportProgressDelegate As clsDBconnector.dumpReportStatus

    ''' <summary>
    ''' The list is created with the object, so errors can be appended without a null check unless
    ''' the property is replaced.
    ''' </summary>
    Public Property errors As New List(Of String)

End Class

Public Class MySQLrestoreProgressInfo
    Public Property queriesRead As Int32

    Public Property overallBytes As Int64
    Public Property overallBytesRead As Int64

    Public Property reportProgressDelegate As clsDBconnector.restoreReportStatus

    Public Property errors As New List(Of String)

End Class

''' <summary>
''' Result of one asynchronous query, handed to its runIfDone delegate.
''' </summary>
Public Class asyncQueryResultObject
    Public dTable As DataTable
    Public executionTime As TimeSpan
    Public runIfDoneDelegate As clsDBconnector.asyncQueryLoaded
End Class

''' <summary>
''' Result of an asynchronous insert, dump or restore, handed to its runIfDone delegate.
''' </summary>
Public Class asyncInsertResultObject
    Public affectedRows As Integer
    Public executionTime As TimeSpan
    Public cancel As Boolean
    Public runIfDoneDelegate As clsDBconnector.asyncNonQueryLoaded
End Class
