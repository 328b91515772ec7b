''' <summary>
''' Stand-in for the scale device (not the device's firmware): a console program that simulates one
''' or more networked scales for ScaleAdmin.Net, written from what the program sends and reads.
''' Usage: ScaleSim.exe [-dev IFACE] serial address netmask gateway type [serial address ...]
''' Each scale listens on its own address (Modbus TCP 502, console 23); all scales share one UDP
''' socket on 0.0.0.0:8001 for the discovery and IP change datagrams. -dev names the interface that
''' an IP change adds the new address to.
''' </summary>
Module mdlScaleSim
    Public scales As New List(Of clsSimScale)
    Public dev As String = ""

    Function Main(ByVal args() As String) As Integer
        Dim i As Integer = 0
        If args.Length > 1 AndAlso args(0) = "-dev" Then
            dev = args(1)
            i = 2
        End If
        If args.Length = i OrElse (args.Length - i) Mod 5 <> 0 Then
            Console.Error.WriteLine("usage: ScaleSim.exe [-dev IFACE] serial address netmask gateway type [...]")
            Return 1
        End If
        Do While i < args.Length
            Dim s As New clsSimScale(args(i), args(i + 1), args(i + 2), args(i + 3), args(i + 4))
            s.StartListening()
            scales.Add(s)
            Log(s, "listening on " & s.Address & " (502, 23), type " & s.TypeString)
            i += 5
        Loop

        Dim sck As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        sck.EnableBroadcast = True
        sck.Bind(New IPEndPoint(IPAddress.Any, 8001))
        Dim buf(1499) As Byte
        Do
            Dim remote As EndPoint = New IPEndPoint(IPAddress.Any, 0)
            Dim n As Integer = sck.ReceiveFrom(buf, remote)
            HandleDatagram(sck, Encoding.ASCII.GetString(buf, 0, n), remote)
        Loop
    End Function

    ''' <summary>
    ''' A datagram is "serial command arguments", with serial 0 addressing every scale.
    ''' Command 1 asks for the identification ("0 1 " from Find Scale); command 5 with argument 0
    ''' sets address, netmask and gateway ("serial 5 0 ip mask gateway" from IP change).
    ''' </summary>
    Sub HandleDatagram(ByVal sck As Socket, ByVal msg As String, ByVal remote As EndPoint)
        Dim t() As String = msg.Split(New Char() {" "c, Chr(0)}, StringSplitOptions.RemoveEmptyEntries)
        If t.Length < 2 Then Exit Sub
        For Each s As clsSimScale In scales.ToArray()
            If t(0) <> "0" AndAlso t(0) <> s.Serial Then Continue For
            If t(1) = "1" Then
                sck.SendTo(s.Identification(), remote)
                Log(s, "identified to " & remote.ToString())
            ElseIf t(1) = "5" AndAlso t.Length >= 6 AndAlso t(0) = s.Serial Then
                s.ChangeAddress(t(3), t(4), t(5))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs the ip tool (iproute2) inside this network namespace; used to take on a new address.
    ''' </summary>
    Sub RunIp(ByVal arguments As String)
        If dev = "" Then Exit Sub
        Try
            Dim p As Process = Process.Start(New ProcessStartInfo("ip", arguments & " dev " & dev) With {.UseShellExecute = False})
            p.WaitForExit()
        Catch ex As Exception
            Console.Error.WriteLine("ip " & arguments & ": " & ex.Message)
        End Try
    End Sub

    Sub Log(ByVal s As clsSimScale, ByVal text As String)
        Console.WriteLine(Now.ToString("HH:mm:ss") & " scale " & s.Serial & ": " & text)
    End Sub
End Module
