''' <summary>
''' Presents an on-screen keypad and a two-line text display for one entry of frmMain.mws. Each key
''' button's MouseDown writes that key's character code into both kbuf(0) and kbuf(1), and its
''' MouseUp clears only kbuf(1). On each Timer1 tick, kbuf goes to that entry's Read_Write_Data,
''' kbuf(0) is cleared, and the 32 returned bytes fill two 16-character labels. Load must run before
''' any key press or tick, since it allocates kbuf and sets idscale.
''' </summary>
Public Class frmZ4OP
    ''' <summary>
    ''' Four-byte key buffer passed on every exchange: index 0 holds a code until the next tick
    ''' passes it, index 1 holds it while the button is down, and indices 2 and 3 stay zero.
    ''' </summary>
    Dim kbuf() As Byte
    ''' <summary>
    ''' Last reply from Read_Write_Data; only its first 32 bytes are read.
    ''' </summary>
    Dim abuf() As Byte
    Dim rez As clsResizer
    ''' <summary>
    ''' Index into frmMain.mws, parsed from the form's Tag.
    ''' </summary>
    Dim idscale As Integer
    Private Sub frmZ4OP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSplit() As String
        ' Allocates indices 0 to 3; without it every key handler and the timer would index a
        ' Nothing array.
        ReDim kbuf(3)
        ' The limit of 2 keeps everything after the first semicolon in one piece, and a Tag with
        ' no semicolon still yields its whole text as element 0.
        strSplit = Split(CStr(Me.Tag), ";", 2)
        ' A non-numeric first field makes CInt throw, so the form fails to load.
        idscale = CInt(strSplit(0))
        rez = New clsResizer(Me, 629, 455)

    End Sub

    ''' <summary>
    ''' Digit keys use ASCII codes 48 to 57 ('0' to '9'). Writing both bytes marks the key as held
    ''' and as not yet passed on.
    ''' </summary>
    Private Sub T_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseDown
        kbuf(0) = 48
        kbuf(1) = 48
    End Sub

    ''' <summary>
    ''' Only the held byte is cleared; kbuf(0) survives, so a click released before the next tick is
    ''' still passed on, e.g. a quick T_0 click leaves {48, 0, 0, 0} for the tick.
    ''' </summary>
    Private Sub T_0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseDown
        kbuf(0) = 49
        kbuf(1) = 49
    End Sub

    Private Sub T_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseDown
        kbuf(0) = 50
        kbuf(1) = 50
    End Sub

    Private Sub T_2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseDown
        kbuf(0) = 51
        kbuf(1) = 51
    End Sub

    Private Sub T_3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseDown
        kbuf(0) = 52
        kbuf(1) = 52
    End Sub

    Private Sub T_4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseDown
        kbuf(0) = 53
        kbuf(1) = 53
    End Sub

    Private Sub T_5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseDown
        kbuf(0) = 54
        kbuf(1) = 54
    End Sub

    Private Sub T_6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseDown
        kbuf(0) = 55
        kbuf(1) = 55
    End Sub

    Private Sub T_7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseDown
        kbuf(0) = 56
        kbuf(1) = 56
    End Sub

    Private Sub T_8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseDown
        kbuf(0) = 57
        kbuf(1) = 57
    End Sub

    Private Sub T_9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' The function keys follow the same pattern as the digits, each with its own single-byte code.
    ''' </summary>
    Private Sub T_SYS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseDown
        kbuf(0) = 89
        kbuf(1) = 89
    End Sub

    Private Sub T_SYS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_Q_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseDown
        kbuf(0) = 81
        kbuf(1) = 81
    End Sub

    Private Sub T_Q_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_PLUS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseDown
        kbuf(0) = 43
        kbuf(1) = 43
    End Sub

    Private Sub T_PLUS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_MINUS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseDown
        kbuf(0) = 45
        kbuf(1) = 45
    End Sub

    Private Sub T_MINUS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_SET_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseDown
        kbuf(0) = 69
        kbuf(1) = 69
    End Sub

    Private Sub T_SET_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_HELP_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseDown
        kbuf(0) = 63
        kbuf(1) = 63
    End Sub

    Private Sub T_HELP_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_HAND_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseDown
        kbuf(0) = 72
        kbuf(1) = 72
    End Sub

    Private Sub T_HAND_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_TARE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseDown
        kbuf(0) = 84
        kbuf(1) = 84
    End Sub

    Private Sub T_TARE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_CE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseDown
        kbuf(0) = 67
        kbuf(1) = 67
    End Sub

    Private Sub T_CE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_ENT_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseDown
        kbuf(0) = 83
        kbuf(1) = 83
    End Sub

    Private Sub T_ENT_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Polls the selected mws entry: passes the current key state and refreshes the display from
    ''' the reply.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim xz As Short
        Dim temp As String = ""
        ' While LockMWS is set the exchange is skipped and kbuf is left as it is, so a pending
        ' code waits for the first unlocked tick.
        If Not LockMWS Then
            ' The arguments 50 and 17 are the same on every call.
            abuf = frmMain.mws(idscale).Read_Write_Data(50, kbuf, 17)
            ' Clearing the code byte after each exchange means a press's code is passed on one
            ' tick only, while kbuf(1) keeps reporting the held key until MouseUp. Holding T_5
            ' gives {53, 53, 0, 0} on the first tick, {0, 53, 0, 0} on later ones, and {0, 0, 0,
            ' 0} after release.
            kbuf(0) = 0
            ' A Nothing reply leaves both labels showing their previous text.
            If Not abuf Is Nothing Then
                ' Each byte becomes one character through Chr; a reply shorter than 32 bytes
                ' raises an index error here.
                For xz = 0 To 31
                    temp = temp + Chr(abuf(xz))
                Next
                ' Mid is 1-based: characters 1 to 16 go to Label1 and 17 to 32 to Label2.
                Label1.Text = Mid(temp, 1, 16)
                Label2.Text = Mid(temp, 17, 16)
            End If
        End If
    End Sub
End Class
