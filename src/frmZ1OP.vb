''' <summary>
''' Emulates a keypad and a two-line display for one scale connection, chosen through the form's
''' Tag. Each key button writes its character code into a shared four-byte buffer on mouse down and
''' clears the held-key byte on mouse up. A timer sends that buffer through frmMain.mws for the
''' selected index and shows the 32 reply bytes as two 16-character lines. The buffer is the only
''' state the buttons and the timer share, so a press reaches the device only when a later tick
''' runs.
''' </summary>
Public Class frmZ1OP
    ''' <summary>
    ''' kbuf is the outgoing key buffer. Byte 0 holds a one-shot key code that the timer clears
    ''' after each send, and byte 1 holds the code of the key currently held down. abuf keeps the
    ''' last reply.
    ''' </summary>
    Dim kbuf(), abuf() As Byte
    Dim rez As clsResizer
    ''' <summary>
    ''' Index into frmMain.mws, taken from the Tag text before the first semicolon.
    ''' </summary>
    Dim idscale As Integer

    Private Sub frmZ1OP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This gives indices 0 to 3. Bytes 2 and 3 are never set in this form, so they are sent as
        ' zero.
        ReDim kbuf(3)
        ' The limit of 2 keeps everything after the first semicolon together in ss(1), so a Tag
        ' like "3;rest" yields idscale 3 whatever follows.
        Dim ss() As String = Split(CStr(Me.Tag), ";", 2)
        idscale = CInt(ss(0))
        ' The resizer is given the form and the sizes 629 and 455 to work from.
        rez = New clsResizer(Me, 629, 455)
    End Sub

    ''' <summary>
    ''' Each MouseDown below sets both bytes to the button's ASCII character, here "0". The digit
    ''' keys use &amp;H30 to &amp;H39.
    ''' </summary>
    Private Sub T_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseDown
        kbuf(0) = &H30
        kbuf(1) = &H30
    End Sub

    ''' <summary>
    ''' Release clears only the held byte, so a click shorter than a timer interval still reaches
    ''' the device. Byte 0 keeps the code until the next tick sends it, with byte 1 already zero.
    ''' </summary>
    Private Sub T_0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseDown
        kbuf(0) = &H31
        kbuf(1) = &H31
    End Sub

    Private Sub T_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseDown
        kbuf(0) = &H32
        kbuf(1) = &H32
    End Sub

    Private Sub T_2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseDown
        kbuf(0) = &H33
        kbuf(1) = &H33
    End Sub

    Private Sub T_3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseDown
        kbuf(0) = &H34
        kbuf(1) = &H34
    End Sub

    Private Sub T_4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseDown
        kbuf(0) = &H35
        kbuf(1) = &H35
    End Sub

    Private Sub T_5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseDown
        kbuf(0) = &H36
        kbuf(1) = &H36
    End Sub

    Private Sub T_6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseDown
        kbuf(0) = &H37
        kbuf(1) = &H37
    End Sub

    Private Sub T_7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseDown
        kbuf(0) = &H38
        kbuf(1) = &H38
    End Sub

    Private Sub T_8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseDown
        kbuf(0) = &H39
        kbuf(1) = &H39
    End Sub

    Private Sub T_9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseUp
        kbuf(1) = &H0
    End Sub

    ''' <summary>
    ''' The codes do not all follow the button names: this key sends "Y", SET sends "E", ENT sends
    ''' "S" and HELP sends "?".
    ''' </summary>
    Private Sub T_SYS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseDown
        kbuf(0) = &H59
        kbuf(1) = &H59
    End Sub

    Private Sub T_SYS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_Q_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseDown
        kbuf(0) = &H51
        kbuf(1) = &H51
    End Sub

    Private Sub T_Q_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_PLUS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseDown
        kbuf(0) = &H2B
        kbuf(1) = &H2B
    End Sub

    Private Sub T_PLUS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_MINUS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseDown
        kbuf(0) = &H2D
        kbuf(1) = &H2D
    End Sub

    Private Sub T_MINUS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_SET_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseDown
        kbuf(0) = &H45
        kbuf(1) = &H45
    End Sub

    Private Sub T_SET_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_HELP_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseDown
        kbuf(0) = &H3F
        kbuf(1) = &H3F
    End Sub

    Private Sub T_HELP_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_HAND_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseDown
        kbuf(0) = &H48
        kbuf(1) = &H48
    End Sub

    Private Sub T_HAND_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_TARE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseDown
        kbuf(0) = &H54
        kbuf(1) = &H54
    End Sub

    Private Sub T_TARE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_CE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseDown
        kbuf(0) = &H43
        kbuf(1) = &H43
    End Sub

    Private Sub T_CE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub T_ENT_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseDown
        kbuf(0) = &H53
        kbuf(1) = &H53
    End Sub

    Private Sub T_ENT_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseUp
        kbuf(1) = &H0
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' While the shared LockMWS flag is set, the tick does nothing and leaves kbuf untouched,
        ' so a pending press is sent on a later tick.
        If LockMWS = False Then
            Dim K As Short
            Dim rs As String = ""
            ' The whole kbuf goes out on every tick, so an idle form still sends a buffer whose
            ' key bytes are zero.
            abuf = frmMain.mws(idscale).Read_Write_Data(50, kbuf, 17)
            ' Byte 0 is cleared right after the send, whether or not a reply came, so each press
            ' is sent once as byte 0. Holding the key keeps byte 1 set on every later tick until
            ' release.
            kbuf(0) = &H0
            ' Nothing means no reply, and the labels keep their previous text.
            If abuf IsNot Nothing Then
                ' The loop reads exactly 32 bytes, so any reply that is not Nothing must hold at
                ' least that many. Each byte becomes one character through Chr.
                For K = 0 To 31
                    rs = rs & Chr(abuf(K))
                Next
                ' Mid is 1-based: characters 1 to 16 form the first line and 17 to 32 the second.
                Label1.Text = Mid(rs, 1, 16)
                Label2.Text = Mid(rs, 17, 16)
            End If
        End If
    End Sub
End Class
