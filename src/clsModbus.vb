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


    Dim test As Byte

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
        MWSclient.Close()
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
            MWSclient.BeginConnect(IP, prt, AddressOf Endconnect, Nothing)
            isconnecting = True
        Catch ex As Exception
            isconnecting = False
            MWSclient.Close()
            status = False
            Return status
        End Try
    End Function
    ''' <summary>
    ''' Runs as the BeginConnect callback on a thread-pool thread. If the connection failed, status
    ''' stays False and the next tick tries again.
    ''' </summary>
    Private Sub Endconnect(ByVal ar As IAsyncResult)
        isconnecting = False
        Try

            If MWSclient.Connected Then
                MWSstream = MWSclient.GetStream
                MWSstream.ReadTimeout = 2000
                MWSstream.WriteTimeout = 2000
                status = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Disconnect()
        isconnecting = False
        MWSclient.Close()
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
            ' test changes with every request, counting 1 to 255 and then wrapping to 1.
            If test < 255 Then
                test += 1
            Else
                test = 1
            End If


            Dim SendArray(11) As Byte
            Dim EMPArray(Length * 2 + 12) As Byte
            Dim DataArray((Length * 2) - 1) As Byte

            SendArray(0) = 0
            SendArray(1) = 1
            SendArray(2) = 0
            SendArray(3) = test
            SendArray(4) = 0
            ' Byte 5 counts the 6 bytes that follow. Byte 7 holds function code 4, followed by the
            ' start address and the register count, each written high byte first.
            SendArray(5) = 6
            SendArray(6) = 0
            SendArray(7) = 4
            VC.inttobytes(Address, 8, SendArray)
            VC.inttobytes(Length, 10, SendArray)

            MWSstream.Write(SendArray, 0, SendArray.Length)
            MWSstream.Read(EMPArray, 0, (Length * 2 + 12))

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
            If test < 255 Then
                test += 1
            Else
                test = 1
            End If

            Dim SendArray(Data.Length + 12) As Byte
            Dim EMPArray(Length * 2 + 12) As Byte
            Dim DataArray((Length * 2) - 1) As Byte

            SendArray(0) = 0
            SendArray(1) = 1
            SendArray(2) = 0
            SendArray(3) = test
            SendArray(4) = 0
            SendArray(5) = Data.Length + 12 - 5
            SendArray(6) = 0
            SendArray(7) = 23
            VC.inttobytes(Address, 8, SendArray)
            VC.inttobytes(Data.Length / 2, 10, SendArray)
            SendArray(12) = (Data.Length)

            Array.Copy(Data, 0, SendArray, 13, Data.Length)

            MWSstream.Write(SendArray, 0, SendArray.Length)
            MWSstream.Read(EMPArray, 0, (Length * 2 + 12))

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
            MWSstream.Read(EMPArray, 0, 12)

            If EMPArray.Length > 0 Then
                SendData = True
            End If

            ' Lets the UI process pending messages, including timer ticks, before returning.
            Application.DoEvents()
        Catch ex As Exception
            ' On failure the client is closed and status is cleared, so the timer will reconnect.
            SendData = False
            status = False
            MWSclient.Close()
        End Try
    End Function

End Class
