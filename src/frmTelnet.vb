Imports System.Threading
Imports System.Timers

Public Class frmTelnet
    Dim TELclient As System.Net.Sockets.TcpClient
    Dim TELstream As System.Net.Sockets.NetworkStream
    Dim status As Boolean
    Dim NextIScommand As Boolean
    Dim isdelete As Boolean
    Dim IP As String
    Dim connecting As System.Threading.Tasks.Task

    Private WithEvents tmrpoll As System.Windows.Forms.Timer
    Private WithEvents tim As System.Timers.Timer

    ''' <summary>
    ''' Stops the timer first so a tick cannot reconnect or read while the connection closes. A
    ''' window closed by its load handler has no timer or client, and one that never connected has no
    ''' stream.
    ''' </summary>
    Private Sub frmTelnet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If tmrpoll IsNot Nothing Then tmrpoll.Enabled = False
        TELclient?.Close()
        TELstream?.Close()
    End Sub

    ''' <summary>
    ''' KeyPreview routes every key here first; each character goes out as one byte.
    ''' </summary>
    Private Sub frmTelnet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If TELclient.Connected = True Then
            Dim a(0) As Byte
            a(0) = Asc(e.KeyChar)
            Try
                TELstream.Write(a, 0, 1)
            Catch ex As Exception
            End Try
        End If
        e.Handled = True
    End Sub
    Private Sub frmTelnet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        e.Handled = True
    End Sub

    Private Sub frmTelnet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Console: " & Me.Text
        ' Tag needs at least two semicolons; the third field, including any later semicolons, is
        ' the host address.
        Dim info() As String = Split(Me.Tag, ";", 3)
        If info(2) <> "" Then
            IP = info(2)
            TELclient = New System.Net.Sockets.TcpClient
            ' A host that does not answer leaves the client unconnected; the timer connects later.
            Try
                TELclient.Connect(IP, 23)
                TELstream = TELclient.GetStream
                TELstream.ReadTimeout = 1
            Catch ex As Exception
            End Try
            status = TELclient.Client.Connected
            tmrpoll = New System.Windows.Forms.Timer()
            tmrpoll.Interval = 1
            tmrpoll.Enabled = True
        Else
            Me.Close()
        End If
    End Sub

    Private Sub DO_TELNET()
        Dim TEMP(0) As Byte
        Try
            ' Keeps the window responsive while the tick loop drains incoming bytes.
            Application.DoEvents()
            If TELstream.DataAvailable = True And TELclient.Connected = True Then
                TEMP(0) = TELstream.ReadByte
                ' 255 starts a telnet command; the byte after it, and the option byte after a
                ' negotiation command (251 to 254), are consumed and never shown.
                If TEMP(0) = 255 Then NextIScommand = True
                If NextIScommand = True Then
                    If TEMP(0) <> 255 Then
                        NextIScommand = False
                        Select Case TEMP(0)
                            ' Answers Are You There (246) with No Operation (255 241).
                            Case 246
                                TELstream.Write(New Byte() {255, 241}, 0, 2)
                            Case 247
                            Case 248
                            ' The server may echo (1) and suppress go-ahead (3): WILL (251) of these
                            ' gets DO (253), of any other option DONT (254); DO (253) gets WONT (252).
                            ' WONT and DONT need no answer.
                            Case 251 To 254
                                Dim opt As Byte = TELstream.ReadByte
                                If TEMP(0) = 251 Then TELstream.Write(New Byte() {255, If(opt = 1 Or opt = 3, 253, 254), opt}, 0, 3)
                                If TEMP(0) = 253 Then TELstream.Write(New Byte() {255, 252, opt}, 0, 3)
                        End Select
                        Exit Sub
                    End If
                Else
                    ' Erasing arrives as backspace, space, backspace: "abc" followed by 8, 32, 8
                    ' leaves "ab".
                    If isdelete = True And TEMP(0) = 8 Then
                        RTB.Text = Mid(RTB.Text, 1, RTB.TextLength - 1)
                        RTB.Select(RTB.TextLength, 0)
                        isdelete = False
                        Exit Sub
                    ElseIf isdelete = False And TEMP(0) = 8 Then
                        isdelete = True
                        Exit Sub
                    ElseIf isdelete = True And TEMP(0) = 32 Then
                        isdelete = True
                        Exit Sub
                    ElseIf TEMP(0) <> 13 And TEMP(0) <> 241 Then
                        ' One byte is one character, as the keys go out through Asc.
                        Dim x As String = Chr(TEMP(0))
                        RTB.AppendText(x)
                    End If
                End If
            Else
                Thread.Sleep(1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrpoll.Tick
        ' A dropped link is replaced until a connect succeeds; failures are ignored. The connect
        ' runs in the background and ticks wait for it, so the window stays responsive.
        If TELclient.Connected = False Then
            Try
                If connecting IsNot Nothing AndAlso Not connecting.IsCompleted Then Exit Sub
                TELclient.Close()
                TELclient = New System.Net.Sockets.TcpClient
                connecting = TELclient.ConnectAsync(IP, 23)
            Catch ex As Exception
            End Try
        Else
            TELstream = TELclient.GetStream
            ' A close while DO_TELNET pumps messages stops the timer, and the loop with it.
            While tmrpoll.Enabled AndAlso TELstream.DataAvailable = True
                DO_TELNET()
            End While
        End If
    End Sub

    ''' <summary>
    ''' Keys typed into the box are swallowed so only received bytes change its text.
    ''' </summary>
    Private Sub RTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTB.KeyDown
        e.Handled = True
    End Sub

    Private Sub RTB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RTB.KeyPress
        e.Handled = True
    End Sub

    Private Sub RTB_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTB.KeyUp
        e.Handled = True
    End Sub
End Class
