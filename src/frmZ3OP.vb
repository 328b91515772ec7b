''' <summary>
''' Mirrors a device keypad and two-line display on a form, using one key buffer shared between the
''' button handlers and a timer. Each button's MouseDown writes its ASCII code into both kbuf(0) and
''' kbuf(1), and its MouseUp clears only kbuf(1). On each Timer1 tick, kbuf is passed to the
''' Read_Write_Data call of the frmMain.mws entry chosen by idscale. kbuf(0) is cleared right after
''' that call, so a press is sent once while kbuf(1) holds it until release. The 32 returned bytes
''' fill the two labels, 16 characters each.
''' </summary>
Public Class frmZ3OP
    ''' <summary>
    ''' Four bytes (indices 0 to 3) sent on every tick; bytes 2 and 3 are never set here and stay
    ''' zero.
    ''' </summary>
    Private kbuf() As Byte
    ''' <summary>
    ''' Bytes from the last tick; indices 0 to 31 are read, so a non-Nothing reply shorter than 32
    ''' bytes raises an index error in Timer1_Tick.
    ''' </summary>
    Private abuf() As Byte
    Private rez As clsResizer
    ''' <summary>
    ''' Index into frmMain.mws, taken from the form's Tag before the first tick can run.
    ''' </summary>
    Private idscale As Integer
    Private Sub frmZ3OP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReDim kbuf(3)
        ' Split with a limit of 2, so for Tag "2;a;b" zw(0) is "2" and zw(1) is "a;b".
        Dim zw As String() = Split(Me.Tag, ";", 2)
        ' Implicit String-to-Integer conversion, so the Tag must begin with a number, otherwise
        ' Load throws.
        idscale = zw(0)
        ' Created with this form and the numbers 629 and 455.
        rez = New clsResizer(Me, 629, 455)
    End Sub

    ''' <summary>
    ''' Digit keys 0 to 9 send ASCII &amp;H30 to &amp;H39. Pressing T_7 makes kbuf 37 37 00 00, the
    ''' next tick leaves 00 37 00 00, and releasing leaves 00 00 00 00.
    ''' </summary>
    Private Sub T_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseDown
        kbuf(0) = &H30
        kbuf(1) = &H30
    End Sub

    ''' <summary>
    ''' Only the held byte is cleared, so a click released before the next tick still leaves kbuf(0)
    ''' to be sent once.
    ''' </summary>
    Private Sub T_0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseDown
        kbuf(0) = &H31
        kbuf(1) = &H31
    End Sub

    Private Sub T_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseDown
        kbuf(0) = &H32
        kbuf(1) = &H32
    End Sub

    Private Sub T_2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseDown
        kbuf(0) = &H33
        kbuf(1) = &H33
    End Sub

    Private Sub T_3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseDown
        kbuf(0) = &H34
        kbuf(1) = &H34
    End Sub

    Private Sub T_4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseDown
        kbuf(0) = &H35
        kbuf(1) = &H35
    End Sub

    Private Sub T_5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseDown
        kbuf(0) = &H36
        kbuf(1) = &H36
    End Sub

    Private Sub T_6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseDown
        kbuf(0) = &H37
        kbuf(1) = &H37
    End Sub

    Private Sub T_7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseDown
        kbuf(0) = &H38
        kbuf(1) = &H38
    End Sub

    Private Sub T_8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseDown
        kbuf(0) = &H39
        kbuf(1) = &H39
    End Sub

    Private Sub T_9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Sends ASCII "Y".
    ''' </summary>
    Private Sub T_SYS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseDown
        kbuf(0) = &H59
        kbuf(1) = &H59
    End Sub

    Private Sub T_SYS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Sends ASCII "Q".
    ''' </summary>
    Private Sub T_Q_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseDown
        kbuf(0) = &H51
        kbuf(1) = &H51
    End Sub

    Private Sub T_Q_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Plus and minus send their own ASCII signs, &amp;H2B and &amp;H2D.
    ''' </summary>
    Private Sub T_PLUS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseDown
        kbuf(0) = &H2B
        kbuf(1) = &H2B
    End Sub

    Private Sub T_PLUS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_MINUS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseDown
        kbuf(0) = &H2D
        kbuf(1) = &H2D
    End Sub

    Private Sub T_MINUS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Sends ASCII "E".
    ''' </summary>
    Private Sub T_SET_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseDown
        kbuf(0) = &H45
        kbuf(1) = &H45
    End Sub

    Private Sub T_SET_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Sends ASCII "?".
    ''' </summary>
    Private Sub T_HELP_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseDown
        kbuf(0) = &H3F
        kbuf(1) = &H3F
    End Sub

    Private Sub T_HELP_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_HAND_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseDown
        kbuf(0) = &H48
        kbuf(1) = &H48
    End Sub

    Private Sub T_HAND_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Sends ASCII "T"; T_HAND sends "H" and T_CE sends "C".
    ''' </summary>
    Private Sub T_TARE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseDown
        kbuf(0) = &H54
        kbuf(1) = &H54
    End Sub

    Private Sub T_TARE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_CE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseDown
        kbuf(0) = &H43
        kbuf(1) = &H43
    End Sub

    Private Sub T_CE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseUp
        kbuf(1) = 0
    End Sub

    ''' <summary>
    ''' Sends ASCII "S".
    ''' </summary>
    Private Sub T_ENT_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseDown
        kbuf(0) = &H53
        kbuf(1) = &H53
    End Sub

    Private Sub T_ENT_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Skips the whole exchange, so kbuf(0) from a press made during the lock survives until
        ' the first unlocked tick.
        If LockMWS = True Then Exit Sub
        Dim i As Short, zs As String = ""
        ' Sends the current key bytes and takes whatever comes back as the new display data.
        abuf = frmMain.mws(idscale).Read_Write_Data(&H32, kbuf, 17)
        ' Clears the one-shot byte after the call whatever it returned, so a press is never resent
        ' on a later tick, even when abuf is Nothing.
        kbuf(0) = 0
        If Not abuf Is Nothing Then
            ' Builds a 32-character string, one character per byte via Chr.
            For i = 0 To 31
                zs = zs & Chr(abuf(i))
            Next
            ' Characters 1 to 16 go to the upper label and 17 to 32 to the lower one.
            Label1.Text = Mid$(zs, 1, 16)
            Label2.Text = Mid$(zs, 17, 16)
        Else
            ' A Nothing reply blanks both lines instead of keeping the previous text.
            Label1.Text = ""
            Label2.Text = ""
        End If
    End Sub

End Class
