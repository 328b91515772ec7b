''' <summary>
''' Turns the form into an on-screen keypad and two-line display for one entry in frmMain.mws. Each
''' button's MouseDown writes a character code into bytes 0 and 1 of kbuf, and its MouseUp clears
''' byte 1 again. On each Timer1 tick, unless LockMWS is set, kbuf goes to Read_Write_Data with the
''' arguments 50 and 17, and byte 0 is then zeroed. The first 32 returned bytes are shown as two
''' 16-character lines in Label1 and Label2. kbuf is the only state shared between the button
''' handlers and the timer.
''' </summary>
Public Class frmZ2OP
    ''' <summary>
    ''' Key buffer sent on every tick. Byte 0 carries a pressed key until the next tick sends it.
    ''' Byte 1 carries the key only while the mouse button is held down.
    ''' </summary>
    Dim kbuf() As Byte
    ''' <summary>
    ''' Last reply from Read_Write_Data. It is reassigned on every unlocked tick and is read only
    ''' within that same tick.
    ''' </summary>
    Dim abuf() As Byte
    Dim rez As clsResizer
    ''' <summary>
    ''' Index into frmMain.mws that selects which entry this form reads and writes.
    ''' </summary>
    Dim idscale As Integer
    Private Sub frmZ2OP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Creates four zeroed bytes (indices 0 to 3). The handlers and the timer only ever touch
        ' indices 0 and 1.
        ReDim kbuf(3)

        ' Splits into at most two parts, so any further semicolons stay in the second part. A tag
        ' with no semicolon gives a single element that holds the whole tag.
        Dim s() As String = Split(Me.Tag, ";", 2)

        ' Implicit string-to-Integer conversion. A tag whose first part is not numeric raises an
        ' exception here, so idscale is never set.
        idscale = s(0)

        rez = New clsResizer(Me, 629, 455)
    End Sub
    ''' <summary>
    ''' Digit buttons send the character code of their digit, e.g. T_0 sends 48, the character '0'.
    ''' Writing both bytes means a click shorter than one timer interval is still delivered once
    ''' through byte 0.
    ''' </summary>
    Private Sub T_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles T_0.MouseDown
        kbuf(0) = 48
        kbuf(1) = 48
    End Sub

    ''' <summary>
    ''' Only byte 1 is cleared. A press that no tick has sent yet still stays pending in byte 0.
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
    ''' The remaining buttons, down to T_ENT, follow the same press and release pattern, each with
    ''' its own fixed code.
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

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' While LockMWS is true the tick does nothing. The pending key in kbuf(0) is kept and is
        ' sent on the first unlocked tick.
        If Not LockMWS Then
            Dim s As String = ""

            ' The whole kbuf array is passed, so a single call carries both the pending key in
            ' byte 0 and the held key in byte 1.
            abuf = frmMain.mws(idscale).Read_Write_Data(50, kbuf, 17)
            ' Byte 0 is cleared right after the call and before the reply is checked. A key is
            ' therefore sent only once, even when the call returns Nothing.
            kbuf(0) = 0
            ' On a missing reply the labels keep their previous text.
            If abuf Is Nothing Then Exit Sub
            ' Reads indices 0 to 31, so the reply must hold at least 32 bytes. Each byte becomes
            ' one character through Chr.
            For i As Int16 = 0 To 31
                s &= Chr(abuf(i))
            Next
            ' Mid counts from 1, so characters 1 to 16 go to Label1 and characters 17 to 32 go to
            ' Label2.
            Label1.Text = Mid(s, 1, 16)
            Label2.Text = Mid(s, 17, 16)
        End If
    End Sub
End Class
