' Changes a scale's IP address, netmask and gateway. On load it binds a broadcast-enabled UDP
' socket to local port 8001. It then reads the scale id from the form's Tag and loads the scale's
' current settings and serial number from the scale table. On confirm it sends one ASCII datagram
' to the address stored in parameter 10, port 8001. It then writes the new values to the scale row
' and refreshes the main form's tree view.
Imports System.Net
Imports MySql.Data.MySqlClient
Imports System.Net.Sockets
Imports System.Text
Public Class frmIPChange
    ''' <summary>
    ''' srg is the send target, read from the database when the form is constructed. clnt is the
    ''' local bind point on any interface.
    ''' </summary>
    Dim srg As New IPEndPoint(IPAddress.Parse(db.queryScalar("SELECT Value FROM Parameter WHERE idParameter = 10")), 8001), clnt As New IPEndPoint(IPAddress.Any, 8001)
    Dim ep As EndPoint
    Dim sck As Socket


    Dim dbb As New clsDBconnector("", db_Filename)
    Public idScale As Integer
    Private serialNo As String


    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        sck.Close()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The message is space-separated: serial number, 5, 0, IP, mask, gateway.
        Dim sendbuf As Byte() = Encoding.ASCII.GetBytes(serialNo & " 5 0 " & Me.txtIP.Text & " " & Me.txtMASK.Text & " " & Me.txtGATE.Text)
        sck.SendTo(sendbuf, 0, sendbuf.Length, SocketFlags.None, srg)

        Application.DoEvents()

        ' The database is updated right after sending. No reply is read from the socket.
        Me.dbb.queryParameters("UPDATE scale SET ipaddress = @p0, netmask = @p1, GateWay = @p2 WHERE idScale = @p3", Me.txtIP.Text, Me.txtMASK.Text, Me.txtGATE.Text, Me.idScale)


        frmMain.FILL_TREEVIEW()
        Me.Close()
        sck.Close()
    End Sub

    Private Sub frmIPChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        translate_form(Me)

        sck = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        sck.EnableBroadcast = True
        sck.ReceiveTimeout = 5000
        sck.MulticastLoopback = True
        Me.ep = Me.clnt
        sck.Bind(ep)

        ' The Tag is split at the first semicolon only, so "7;x;y" gives the id 7. A Tag without a
        ' semicolon closes the form.
        Dim stmp() As String = Split(Me.Tag, ";", 2)
        If stmp.Length = 2 Then
            'id haben wir uebergeben bekommen
            Me.idScale = CInt(stmp(0))
            'weitere infos brauchen wir nicht
        Else
            Me.Close()
        End If

        'daten zu scale auslesen
        Dim strSQL As String = "SELECT * FROM scale WHERE idScale = " & Me.idScale

        Me.dbb.connect()
        Dim dttt As DataTable = dbb.queryDatatable(strSQL, "")
        If dttt.Rows.Count > 0 Then
            'wir koennen die ip anzeigen
            Me.txtIP.Text = dttt.Rows(0).Item("ipAddress")
            Me.txtMASK.Text = dttt.Rows(0).Item("netMask")
            Me.txtGATE.Text = dttt.Rows(0).Item("Gateway")

            ' The serial number is kept to prefix the datagram built in Button2_Click.
            Me.serialNo = dttt.Rows(0).Item("serialno")
        Else
            Me.Close()

        End If

    End Sub

    Private Sub frmIPChange_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        sck.Close()
        Me.dbb.disconnect()
        Me.Dispose()
    End Sub
End Class
