''' <summary>
''' Stand-in for the scale device: one simulated scale with its own register memory, a Modbus TCP
''' server on port 502 and a console on port 23, both bound to the scale's address.
''' </summary>
Public Class clsSimScale
    Public Serial As String
    Public Address As String
    Public NetMask As String
    Public Gateway As String
    Public TypeString As String

    ''' <summary>
    ''' 65536 registers of two bytes each, high byte first as received. Writes are kept and reads
    ''' return what is stored.
    ''' </summary>
    Private mem(131071) As Byte

    ''' <summary>
    ''' Function 23 writes the key registers and reads the display block of 17 registers (two
    ''' 16-character lines and a status word), which this scale keeps at the read address.
    ''' </summary>
    Private Const DisplayRegs As Integer = 17
    ''' <summary>
    ''' Byte address of the current weight (a Single in the program's word order): register &amp;H244,
    ''' byte &amp;H30 of the adjustment block.
    ''' </summary>
    Private Const WeightByte As Integer = &H244 * 2 + &H30

    Private lastKey As Byte
    Private keyCount As Integer
    Private listeners As New List(Of TcpListener)
    Private clients As New List(Of TcpClient)

    Sub New(ByVal serialNo As String, ByVal ip As String, ByVal mask As String, ByVal gate As String, ByVal typ As String)
        Serial = serialNo
        Address = ip
        NetMask = mask
        Gateway = gate
        TypeString = typ
    End Sub

#Region "Network"
    Sub StartListening()
        Listen(502, AddressOf ServeModbus)
        Listen(23, AddressOf ServeConsole)
    End Sub

    Private Sub Listen(ByVal port As Integer, ByVal serve As Action(Of TcpClient))
        Dim l As New TcpListener(IPAddress.Parse(Address), port)
        l.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        l.Start()
        SyncLock listeners
            listeners.Add(l)
        End SyncLock
        Dim th As New Thread(Sub()
                                 Try
                                     Do
                                         Dim c As TcpClient = l.AcceptTcpClient()
                                         SyncLock listeners
                                             clients.Add(c)
                                         End SyncLock
                                         Dim w As New Thread(Sub() RunClient(c, serve))
                                         w.IsBackground = True
                                         w.Start()
                                     Loop
                                 Catch ex As Exception
                                     ' The listener was stopped by an address change.
                                 End Try
                             End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    Private Sub RunClient(ByVal c As TcpClient, ByVal serve As Action(Of TcpClient))
        Try
            serve(c)
        Catch ex As Exception
        Finally
            c.Close()
            SyncLock listeners
                clients.Remove(c)
            End SyncLock
        End Try
    End Sub

    ''' <summary>
    ''' The identification datagram: the serial in the first 8 bytes (the program keys on the first
    ''' 5), then address, netmask, gateway and type string in 16-byte fields at 8, 24, 40 and 56,
    ''' padded with spaces.
    ''' </summary>
    Function Identification() As Byte()
        Return Encoding.ASCII.GetBytes(Fit(Serial, 8) & Fit(Address, 16) & Fit(NetMask, 16) & Fit(Gateway, 16) & Fit(TypeString, 16))
    End Function

    Private Function Fit(ByVal s As String, ByVal n As Integer) As String
        Return Left(s & Space(n), n)
    End Function

    ''' <summary>
    ''' Takes on a new address: adds it to the interface, drops every connection and listens there.
    ''' The old address is removed unless another simulated scale still uses it.
    ''' </summary>
    Sub ChangeAddress(ByVal ip As String, ByVal mask As String, ByVal gate As String)
        Dim old As String = Address, oldMask As String = NetMask
        RunIp("addr add " & ip & "/" & Prefix(mask) & " brd +")
        SyncLock listeners
            For Each l As TcpListener In listeners
                l.Stop()
            Next
            listeners.Clear()
            For Each c As TcpClient In clients
                c.Close()
            Next
        End SyncLock
        Address = ip
        NetMask = mask
        Gateway = gate
        If old <> ip AndAlso Not scales.Exists(Function(s) s.Address = old) Then RunIp("addr del " & old & "/" & Prefix(oldMask))
        StartListening()
        Log(Me, "address changed to " & ip & " " & mask & " " & gate)
    End Sub

    Private Function Prefix(ByVal mask As String) As Integer
        Dim bits As Integer = 0
        For Each b As Byte In IPAddress.Parse(mask).GetAddressBytes()
            Do While b <> 0
                bits += b And 1
                b >>= 1
            Loop
        Next
        Return bits
    End Function

    Private Function ReadFull(ByVal st As NetworkStream, ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got As Integer = 0
        Do While got < n
            Dim r As Integer = st.Read(b, got, n - got)
            If r = 0 Then Return Nothing
            got += r
        Loop
        Return b
    End Function
#End Region

#Region "Modbus"
    ''' <summary>
    ''' Each request is the 7-byte header (bytes 0 and 1 the transaction id and 2 and 3 the protocol
    ''' id, echoed as received, bytes 4 and 5 count what follows, byte 6 is the unit) and the
    ''' function's data. A protocol id other than 0 is not Modbus: the connection is dropped.
    ''' </summary>
    Private Sub ServeModbus(ByVal c As TcpClient)
        Dim st As NetworkStream = c.GetStream()
        Do
            Dim head() As Byte = ReadFull(st, 7)
            If head Is Nothing OrElse head(2) <> 0 OrElse head(3) <> 0 Then Exit Do
            Dim pdu() As Byte = ReadFull(st, head(4) * 256 + head(5) - 1)
            If pdu Is Nothing Then Exit Do
            Dim answer() As Byte = Execute(pdu)
            Dim reply(answer.Length + 6) As Byte
            Array.Copy(head, reply, 4)
            reply(4) = (answer.Length + 1) >> 8
            reply(5) = (answer.Length + 1) And 255
            reply(6) = head(6)
            Array.Copy(answer, 0, reply, 7, answer.Length)
            st.Write(reply, 0, reply.Length)
        Loop
    End Sub

    ''' <summary>
    ''' Function 4 reads registers, 16 writes them, and 23 (read address and count, write address and
    ''' count, byte count, data) writes the key registers and answers with the display block at the
    ''' read address. Anything else gets exception 1, a range past the memory 2.
    ''' </summary>
    Function Execute(ByVal pdu() As Byte) As Byte()
        Dim fc As Byte = pdu(0)
        If pdu.Length < 5 Then Return New Byte() {fc Or &H80, 3}
        Dim reg As Integer = pdu(1) * 256 + pdu(2)
        Dim count As Integer = pdu(3) * 256 + pdu(4)
        If (reg + count) * 2 > mem.Length Then Return New Byte() {fc Or &H80, 2}
        SyncLock mem
            Select Case fc
                Case 4
                    Return Registers(fc, reg * 2, count * 2)
                Case 16
                    Array.Copy(pdu, 6, mem, reg * 2, Math.Min(count * 2, pdu.Length - 6))
                    Return New Byte() {fc, pdu(1), pdu(2), pdu(3), pdu(4)}
                Case 23
                    If pdu.Length < 10 Then Return New Byte() {fc Or &H80, 3}
                    Dim wreg As Integer = pdu(5) * 256 + pdu(6), wcount As Integer = pdu(7) * 256 + pdu(8)
                    Dim disp As Integer = reg * 2
                    If (wreg + wcount) * 2 > mem.Length OrElse disp + DisplayRegs * 2 > mem.Length Then Return New Byte() {fc Or &H80, 2}
                    Array.Copy(pdu, 10, mem, wreg * 2, Math.Min(wcount * 2, pdu.Length - 10))
                    Dim status As Byte = If(wcount > 0, mem(wreg * 2 + 1), 0)
                    If wcount > 0 AndAlso mem(wreg * 2) <> 0 Then
                        lastKey = mem(wreg * 2)
                        keyCount += 1
                    End If
                    Dim lines As String = Fit(TypeString, 5) & Fit(Weight().ToString("0.000", CultureInfo.InvariantCulture).PadLeft(8), 8) & " kg"
                    If keyCount > 0 Then lines &= Fit("Key " & Chr(lastKey) & " #" & keyCount, 16) Else lines &= Fit("Serial " & Serial, 16)
                    Encoding.ASCII.GetBytes(lines, 0, 32, mem, disp)
                    mem(disp + 32) = 0
                    mem(disp + 33) = status
                    Return Registers(fc, disp, count * 2)
                Case Else
                    Return New Byte() {fc Or &H80, 1}
            End Select
        End SyncLock
    End Function

    Private Function Registers(ByVal fc As Byte, ByVal start As Integer, ByVal n As Integer) As Byte()
        Dim r(n + 1) As Byte
        r(0) = fc
        r(1) = n And 255
        Array.Copy(mem, start, r, 2, n)
        Return r
    End Function

    ''' <summary>
    ''' The current weight, stored low word first, each word high byte first.
    ''' </summary>
    Function Weight() As Single
        Return BitConverter.ToSingle(New Byte() {mem(WeightByte + 1), mem(WeightByte), mem(WeightByte + 3), mem(WeightByte + 2)}, 0)
    End Function
#End Region

#Region "Console"
    ''' <summary>
    ''' Telnet console: echoes each typed character, erases with backspace, space, backspace, and
    ''' answers each line ended by CR.
    ''' </summary>
    Private Sub ServeConsole(ByVal c As TcpClient)
        Dim st As NetworkStream = c.GetStream()
        Dim line As New StringBuilder
        Send(st, "Scale " & Serial & " (" & TypeString & ") console" & vbCrLf & "> ")
        Do
            Dim b As Integer = st.ReadByte()
            If b < 0 Then Exit Do
            Select Case b
                Case 13
                    Send(st, vbCrLf & Answer(line.ToString().Trim()) & vbCrLf & "> ")
                    line.Clear()
                Case 8, 127
                    If line.Length > 0 Then
                        line.Length -= 1
                        st.Write(New Byte() {8, 32, 8}, 0, 3)
                    End If
                Case 32 To 126
                    line.Append(Chr(b))
                    st.WriteByte(b)
            End Select
        Loop
    End Sub

    Private Sub Send(ByVal st As NetworkStream, ByVal s As String)
        Dim b() As Byte = Encoding.ASCII.GetBytes(s)
        st.Write(b, 0, b.Length)
    End Sub

    Function Answer(ByVal cmd As String) As String
        Dim t() As String = cmd.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If t.Length = 0 Then Return ""
        Select Case LCase(t(0))
            Case "help"
                Return "commands: info, weight, reg <register>, help"
            Case "info"
                Return "serial " & Serial & ", type " & TypeString & ", address " & Address & " " & NetMask & " gateway " & Gateway
            Case "weight"
                Return Weight().ToString("0.000", CultureInfo.InvariantCulture) & " kg"
            Case "reg"
                Dim r As Integer
                If t.Length < 2 OrElse Not Integer.TryParse(t(1), r) OrElse r < 0 OrElse r > 65535 Then Return "reg needs a register 0 to 65535"
                SyncLock mem
                    Return "reg " & r & " = " & (mem(r * 2) * 256 + mem(r * 2 + 1))
                End SyncLock
            Case Else
                Return "unknown command: " & t(0)
        End Select
    End Function
#End Region
End Class
