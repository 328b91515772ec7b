Imports System.Net.Sockets
Imports System.Threading


''' <summary>
''' Keeps one TCP connection to a controller. A Windows Forms timer reconnects it whenever status is
''' False and enable is True.
''' </summary>
Public Class clsModbus
    Dim MWSclient As TcpClient
    Dim MWSstream As NetworkStream
    Public status As Boolean
    Public enable As Boolean = True
    Dim IP As String
    Dim prt As Integer
    Dim VC As New clsVariableConversation
    ''' <summary>
    ''' Tick runs on the UI thread, so reconnect attempts happen only while the message loop is
    ''' running.
    ''' </summary>
    Private WithEvents tmr As New System.Windows.Forms.Timer


    Dim transactionId As Byte

    Public Sub New(ByVal IP_Adress As String, ByVal Port As Integer)
        IP = IP_Adress
        prt = Port
        ' The first tick comes almost at once; tmr_Tick then raises the interval to 1000 ms.
        tmr.Interval = 2
        tmr.Enabled = True
    End Sub

    Public Sub dispose()
        tmr.Enabled = False
        enable = False
        Disconnect()
        MWSclient?.Close()
        MWSclient = Nothing
        MWSstream = Nothing
    End Sub

    Dim isconnecting As Boolean
    Private Function Connect() As Boolean
        Try
            MWSclient = New TcpClient
            MWSclient.SendTimeout = 5000
            MWSclient.ReceiveTimeout = 5000
            ' Connect returns before the connection exists. status only becomes True in
            ' Endconnect, and isconnecting stops the timer from starting a second attempt in the
            ' meantime.
            isconnecting = True
            MWSclient.BeginConnect(IP, prt, AddressOf Endconnect, Nothing)
        Catch ex As Exception
            isconnecting = False
            MWSclient.Close()
            status = False
            Return status
        End Try
    End Function
    ''' <summary>
    ''' Runs as the BeginConnect callback on a thread-pool thread. If the connection failed, the
    ''' client is closed, status stays False and the next tick tries again.
    ''' </summary>
    Private Sub Endconnect(ByVal ar As IAsyncResult)
        isconnecting = False
        Try
            MWSclient.EndConnect(ar)
            If MWSclient.Connected Then
                MWSstream = MWSclient.GetStream
                MWSstream.ReadTimeout = 2000
                MWSstream.WriteTimeout = 2000
                status = True
            End If
        Catch ex As Exception
            MWSclient.Close()
        End Try

    End Sub

    Private Sub Disconnect()
        isconnecting = False
        MWSclient?.Close()
        ' Blocks the calling thread for one second. When called from tmr_Tick, that is the UI
        ' thread.
        Threading.Thread.Sleep(1000)
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        tmr.Interval = 1000
        If enable Then
            If Not (status) And Not (isconnecting) Then
                Call Connect()
            End If
        Else
            Call Disconnect()
        End If
    End Sub

    Public Function GetData(ByVal Address As Integer, ByVal Length As Integer) As Byte()
        Try
            ' The transaction id changes with every request, counting 1 to 255 and then
            ' wrapping to 1. The protocol id in bytes 2 and 3 stays 0.
            If transactionId < 255 Then
                transactionId += 1
            Else
                transactionId = 1
            End If


            Dim SendArray(11) As Byte
            Dim EMPArray(Length * 2 + 12) As Byte
            Dim DataArray((Length * 2) - 1) As Byte

            SendArray(0) = 0
            SendArray(1) = transactionId
            SendArray(2) = 0
            SendArray(3) = 0
            SendArray(4) = 0
            ' Byte 5 counts the 6 bytes that follow. Byte 7 holds function code 4, followed by the
            ' start address and the register count, each written high byte first.
            SendArray(5) = 6
            SendArray(6) = 0
            SendArray(7) = 4
            VC.inttobytes(Address, 8, SendArray)
            VC.inttobytes(Length, 10, SendArray)

            MWSstream.Write(SendArray, 0, SendArray.Length)
            ReadReply(EMPArray)
            ' An exception reply carries the function code with bit 7 set and no data.
            If EMPArray(7) <> 4 Then Return Nothing

            ' Register data starts at byte 9 of the reply, after the 7-byte header, the function
            ' code and the byte count. Each register takes two bytes.
            Array.Copy(EMPArray, 9, DataArray, 0, Length * 2)
            Return DataArray
        Catch ex As Exception
            GetData = Nothing
            status = False
            MWSclient.Close()
        End Try
    End Function

    Public Function ReadWriteData(ByVal Address As Integer, ByVal Data() As Byte, ByVal Length As Integer) As Byte()
        Try
            If transactionId < 255 Then
                transactionId += 1
            Else
                transactionId = 1
            End If

            Dim SendArray(Data.Length + 16) As Byte
            Dim EMPArray(Length * 2 + 12) As Byte
            Dim DataArray((Length * 2) - 1) As Byte

            SendArray(0) = 0
            SendArray(1) = transactionId
            SendArray(2) = 0
            SendArray(3) = 0
            SendArray(4) = 0
            SendArray(5) = Data.Length + 11
            SendArray(6) = 0
            ' Function 23 reads Length registers from Address after writing Data to the registers
            ' from Address on: read address and count, write address and count, byte count, data.
            SendArray(7) = 23
            VC.inttobytes(Address, 8, SendArray)
            VC.inttobytes(Length, 10, SendArray)
            VC.inttobytes(Address, 12, SendArray)
            VC.inttobytes(Data.Length / 2, 14, SendArray)
            SendArray(16) = (Data.Length)

            Array.Copy(Data, 0, SendArray, 17, Data.Length)

            MWSstream.Write(SendArray, 0, SendArray.Length)
            ReadReply(EMPArray)
            If EMPArray(7) <> 23 Then Return Nothing

            Array.Copy(EMPArray, 9, DataArray, 0, Length * 2)
            Return DataArray
        Catch ex As Exception
            ReadWriteData = Nothing
            status = False
            MWSclient.Close()
        End Try
    End Function
    Function SendData(ByVal Address As Integer, ByVal Data() As Byte) As Boolean
        Try
            Dim Lenght As Integer = Data.Length + 12
            Dim SendArray(Lenght) As Byte
            Dim EMPArray(Lenght) As Byte

            SendArray(0) = 0
            SendArray(1) = 1
            SendArray(2) = 0
            SendArray(3) = 0
            SendArray(4) = 0
            ' Example: 4 data bytes give a length field of 11 and a register count of 2, and byte
            ' 12 holds the byte count 4.
            SendArray(5) = Lenght - 5
            SendArray(6) = 0
            SendArray(7) = 16
            VC.inttobytes(Address, 8, SendArray)
            VC.inttobytes((Lenght - 12) / 2, 10, SendArray)
            SendArray(12) = (Lenght - 12)

            Array.Copy(Data, 0, SendArray, 13, Data.Length)

            MWSstream.Write(SendArray, 0, SendArray.Length)
            ReadReply(EMPArray)

            ' The device confirms a write with function code 16; an exception reply has bit 7 set.
            SendData = (EMPArray(7) = 16)

            ' Lets the UI process pending messages, including timer ticks, before returning.
            Application.DoEvents()
        Catch ex As Exception
            ' On failure the client is closed and status is cleared, so the timer will reconnect.
            SendData = False
            status = False
            MWSclient.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads one whole reply frame into buffer, however many reads it takes: the 6 header bytes,
    ''' then as many bytes as their length field counts. A closed connection throws.
    ''' </summary>
    Private Sub ReadReply(ByVal buffer() As Byte)
        Dim got As Integer = 0, need As Integer = 6
        Do While got < need
            Dim n As Integer = MWSstream.Read(buffer, got, need - got)
            If n = 0 Then Throw New IO.EndOfStreamException()
            got += n
            If got = 6 AndAlso need = 6 Then need += buffer(4) * 256 + buffer(5)
        Loop
    End Sub
End Class
