Imports System.Timers
''' <summary>
''' Wraps a Modbus connection on port 502. A 100 ms poll copies its status into ONLINE and sets
''' statechanged, which this class never clears.
''' </summary>
Public Class clsMWS

    Dim mb As clsModbus
    Private WithEvents tmrpoll As Timer
    Private WithEvents tmrKeepAlive As Timer

    Public statechanged As Boolean
    Public ONLINE As Boolean

    Sub New(ByVal IP As String)
        mb = New clsModbus(IP, 502)
        tmrpoll = New Timer
        tmrpoll.Interval = 100
        tmrpoll.Enabled = True

        tmrKeepAlive = New Timer
        tmrKeepAlive.Interval = 5000
        tmrKeepAlive.Enabled = True
    End Sub

    Function Get_Data(ByVal Address As Integer, ByVal Leng As Integer) As Byte()
        If mb.status Then
            ' Leng counts bytes and is halved for GetData, so 10 bytes ask for 5.
            Get_Data = mb.GetData(Address, Leng / 2)
        Else
            Get_Data = Nothing
        End If
    End Function

    Function Send_DATA(ByVal address As Integer, ByVal data() As Byte) As Boolean
        If mb.status Then
            Send_DATA = mb.SendData(address, data)
        Else
            Return False
        End If
    End Function

    Function Read_Write_Data(ByVal adress As Integer, ByVal data() As Byte, ByVal leng As Integer) As Byte()
        If mb.status Then
            Read_Write_Data = mb.ReadWriteData(adress, data, leng)
        Else
            Return Nothing
        End If
    End Function

    Private Sub tmrpoll_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrpoll.Elapsed
        ' Only a change of status sets the flag. A steady status leaves it alone. A tick that was
        ' already running or queued when KILL released mb does nothing.
        Dim m As clsModbus = mb
        If m IsNot Nothing AndAlso m.status <> ONLINE Then
            ONLINE = m.status
            statechanged = True
        End If
    End Sub
    Private Sub tmrKeepAlive_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrKeepAlive.Elapsed
    End Sub
    ''' <summary>
    ''' Polling and the keep-alive stop before mb is released.
    ''' </summary>
    Public Sub KILL()
        tmrpoll.Enabled = False
        tmrKeepAlive.Enabled = False
        mb.dispose()
        mb = Nothing
    End Sub
End Class
