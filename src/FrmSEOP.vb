''' <summary>
''' Emulates the keypad and two-line text display of one device reached through frmMain.mws, picked
''' by an index parsed from the form's Tag. Each on-screen button's MouseDown writes its ASCII code
''' into the first two bytes of a shared four-byte key buffer, and its MouseUp clears only the
''' second byte. On every Timer1 tick the buffer is sent with Read_Write_Data, and the 32 returned
''' bytes are shown as two 16-character lines. After a successful exchange the first byte is zeroed,
''' so it carries a one-shot press while the second byte reports whether the button is still held.
''' Load allocates the buffer and sets the index that every tick relies on.
''' </summary>
Public Class frmSEOP
    ''' <summary>
    ''' Key buffer sent on each tick: byte 0 is the latched press, cleared once a reply arrives,
    ''' byte 1 the held key, cleared on MouseUp; bytes 2 and 3 stay zero because no handler writes
    ''' them.
    ''' </summary>
    Private kbuf() As Byte
    ''' <summary>
    ''' Last reply from the device; the tick reads its first 32 bytes as display text.
    ''' </summary>
    Private abuf() As Byte

    Private rez As clsResizer

    ''' <summary>
    ''' Index into frmMain.mws naming which device this form talks to, taken from the Tag text
    ''' before the first ";".
    ''' </summary>
    Private idscale As Integer


    Private Sub frmSEOP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ReDim (3) gives four bytes, indices 0 to 3, all zero, so nothing is sent as pressed
        ' until a button goes down.
        ReDim kbuf(3)
        Dim myinfo() As String
        ' A limit of 2 splits only at the first ";", so anything after it stays in myinfo(1),
        ' which this form ignores; CInt throws if the first part is not a number.
        myinfo = Split(CStr(Me.Tag), ";", 2)
        idscale = CInt(myinfo(0))

        rez = New clsResizer(Me, 629, 455)
    End Sub

    Private Sub T_0_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseDown
        ' ASCII "0"; both bytes are set so that a click shorter than one tick interval still
        ' reaches the device, because byte 0 survives the MouseUp and is sent on the next tick.
        ' The other buttons follow the same pattern with their own codes.
        kbuf(0) = 48
        kbuf(1) = 48
    End Sub

    Private Sub T_0_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseUp
        ' Only the held byte is cleared; the latched byte in kbuf(0) is left for the timer to send
        ' and clear.
        kbuf(1) = 0
    End Sub

    Private Sub T_1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseDown
        kbuf(0) = 49
        kbuf(1) = 49
    End Sub

    Private Sub T_1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_1.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseDown
        kbuf(0) = 50
        kbuf(1) = 50
    End Sub

    Private Sub T_2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_2.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseDown
        kbuf(0) = 51
        kbuf(1) = 51
    End Sub

    Private Sub T_3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_3.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_4_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseDown
        kbuf(0) = 52
        kbuf(1) = 52
    End Sub

    Private Sub T_4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_4.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_5_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseDown
        kbuf(0) = 53
        kbuf(1) = 53
    End Sub

    Private Sub T_5_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_5.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_6_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseDown
        kbuf(0) = 54
        kbuf(1) = 54
    End Sub

    Private Sub T_6_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_6.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_7_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseDown
        kbuf(0) = 55
        kbuf(1) = 55
    End Sub

    Private Sub T_7_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_7.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_8_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseDown
        kbuf(0) = 56
        kbuf(1) = 56
    End Sub

    Private Sub T_8_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_8.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_9_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseDown
        kbuf(0) = 57
        kbuf(1) = 57
    End Sub

    Private Sub T_9_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_9.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_SYS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseDown
        ' ASCII "Y"; the remaining buttons likewise use ASCII letters and symbols, such as "Q",
        ' "+", "-", "E", "?", "H", "T", "C" and "S".
        kbuf(0) = 89
        kbuf(1) = 89
    End Sub

    Private Sub T_SYS_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SYS.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_Q_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseDown
        kbuf(0) = 81
        kbuf(1) = 81
    End Sub

    Private Sub T_Q_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_Q.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_PLUS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseDown
        kbuf(0) = 43
        kbuf(1) = 43
    End Sub

    Private Sub T_PLUS_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_PLUS.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_MINUS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseDown
        kbuf(0) = 45
        kbuf(1) = 45
    End Sub

    Private Sub T_MINUS_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_MINUS.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub T_SET_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseDown
        kbuf(0) = 69
        kbuf(1) = 69
    End Sub

    Private Sub T_SET_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_SET.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_HELP_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseDown
        kbuf(0) = 63
        kbuf(1) = 63
    End Sub

    Private Sub T_HELP_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HELP.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_HAND_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseDown
        kbuf(0) = 72
        kbuf(1) = 72
    End Sub

    Private Sub T_HAND_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_HAND.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_TARE_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseDown
        kbuf(0) = 84
        kbuf(1) = 84
    End Sub

    Private Sub T_TARE_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_TARE.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_CE_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseDown
        kbuf(0) = 67
        kbuf(1) = 67
    End Sub

    Private Sub T_CE_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_CE.MouseUp
        kbuf(1) = 0
    End Sub
    Private Sub T_ENT_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseDown
        kbuf(0) = 83
        kbuf(1) = 83
    End Sub

    Private Sub T_ENT_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_ENT.MouseUp
        kbuf(1) = 0
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' While LockMWS is set the tick sends nothing and kbuf(0) keeps its value, so a press made
        ' during the lock is sent on the first tick after it clears.
        If LockMWS Then Exit Sub
        Dim tmpStr As String = ""
        ' Example: after T_5 goes down, this sends {53,53,0,0}; once a reply arrives the next
        ' ticks send {0,53,0,0} until MouseUp, then {0,0,0,0}.
        abuf = frmMain.mws(idscale).Read_Write_Data(50, kbuf, 17)
        ' A Nothing reply skips the clear below, so the same latched key is sent again on the next
        ' tick.
        If abuf Is Nothing = False Then
            ' Clearing here, only after a reply, makes each press reach the device once rather
            ' than on every tick while held.
            kbuf(0) = 0
            ' Assumes the reply holds at least 32 bytes; a shorter array throws at abuf(X).
            For X As Int16 = 0 To 31
                tmpStr = tmpStr & Chr(abuf(X))
            Next
            ' Mid is 1-based, so characters 1 to 16 fill the top line and 17 to 32 the bottom
            ' line; each "ÿ" produced by Chr is shown as "▪".
            Label1.Text = Replace(Mid(tmpStr, 1, 16), "ÿ", "▪")
            Label2.Text = Replace(Mid(tmpStr, 17, 16), "ÿ", "▪")
        End If
    End Sub
End Class
