''' <summary>
''' Lets the user view and re-send the adjust block of one scale unit in frmMain.mws, chosen by the
''' number before the first semicolon in the form's Tag. On load it reads 56 bytes at address
''' &amp;H244 and fills six weight boxes plus two display boxes, TextBox13 and TextBox15. While the
''' form is open, Timer1 refreshes only those two display boxes, and skips the read whenever LockMWS
''' is set. Each of Button1 to Button6 rebuilds a 48-byte block of six integer/single pairs from the
''' six weight boxes and writes it back to the same address. In that block one pair's integer is
''' &amp;H7FFFFFFF and the rest are 0, and which pair gets the marker depends on the button. The
''' even-numbered text boxes pass focus to their odd-numbered neighbours, so input always goes to
''' TextBox1, 3, 5, 7, 9 or 11.
''' </summary>
Public Class frmAdjust6
    Private Sub frmAdjust_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Outgoing block; every button click reallocates it to 48 zeroed bytes before filling it, so
    ''' no bytes from an earlier send carry over.
    ''' </summary>
    Private sDATA() As Byte
    Private con As New clsVariableConversation
    ''' <summary>
    ''' Index into frmMain.mws for the unit this form talks to; it is set once in Load from the Tag
    ''' and used by every read and write afterwards.
    ''' </summary>
    Private idscale As Integer
    Private Sub frmAdjust_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = texte(36) & " " & Me.Text
        ' With a limit of 2, everything after the first semicolon stays in p(1), so a Tag of
        ' "3;a;b" gives idscale 3. A Tag with no semicolon, including an empty one, gives one
        ' element, and the form closes without reading anything.
        Dim p() As String = Split(Me.Tag, ";", 2)
        If p.Length = 2 Then
            idscale = CInt(p(0))
        Else
            Me.Close()
            Exit Sub
        End If
        ' Translation runs only after the Tag check passes, so a form closed for a bad Tag is
        ' never translated.
        Call translate_form(Me)
        ' Reads 56 bytes: the 48 bytes the buttons write plus 8 more, of which the single at &H30
        ' is shown in TextBox15. If the read returns Nothing, every box keeps its designer value.
        Dim data() As Byte = frmMain.mws(idscale).Get_Data(&H244, 56)
        Dim pos As Integer
        If Not data Is Nothing Then
            ' The integer at the start of the block goes to TextBox13; the same pos then walks on
            ' through the weights.
            TextBox13.Text = con.toLong(data, pos)
            'Adjust settings
            TextBox1.Text = con.toSingle(data, pos) 'Empty scale
            ' Skips 4 bytes between consecutive weights, matching the integer slot that comes
            ' before each single in the block the buttons write.
            pos += 4
            TextBox3.Text = con.toSingle(data, pos)  'Weight 1
            pos += 4
            TextBox5.Text = con.toSingle(data, pos)  'Weight 2
            pos += 4
            TextBox7.Text = con.toSingle(data, pos)  'Weight 3
            pos += 4
            TextBox9.Text = con.toSingle(data, pos)  'Weight 4
            pos += 4
            TextBox11.Text = con.toSingle(data, pos)  'Weight 5
            ' Read at the fixed offset &H30 (48), just past the six pairs, rather than through
            ' pos.
            TextBox15.Text = con.toSingle(data, &H30)
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only Yes goes on; No and Cancel both leave the unit untouched.
        Dim result As MsgBoxResult = MsgBox(texte(15), MsgBoxStyle.YesNoCancel)
        If result = MsgBoxResult.Yes Then
            'Adjust values
            ReDim sDATA(47)
            ' The ReDim above gives 48 bytes, room for six integer/single pairs. All twelve writes
            ' below share pos, and nothing here moves it between them.
            Dim pos As Integer = 0
            ' All six boxes are checked and all six values are sent, whichever button was pressed.
            ' Any non-numeric box stops the send with texte(7) before anything is written.
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox3.Text) And IsNumeric(TextBox5.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox11.Text) Then
                ' The &H7FFFFFFF integer marks the pair this button targets, here the first pair,
                ' which carries TextBox1; the other five integers are 0.
                con.Longtobytes(&H7FFFFFFF, pos, sDATA)
                con.Singletobytes(TextBox1.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox3.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox5.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox7.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox9.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox11.Text, pos, sDATA)
                ' Writes to the same address the form reads from. The Boolean result picks the
                ' success message texte(5) or the failure message texte(6).
                If frmMain.mws(idscale).Send_DATA(&H244, sDATA) Then
                    MsgBox(texte(5))
                Else
                    MsgBox(texte(6))
                End If
            Else
                MsgBox(texte(7))
            End If
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim result As MsgBoxResult = MsgBox(texte(15), MsgBoxStyle.YesNoCancel)
        If result = MsgBoxResult.Yes Then
            'Adjust values
            ReDim sDATA(47)
            Dim pos As Integer = 0
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox3.Text) And IsNumeric(TextBox5.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox11.Text) Then
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox1.Text, pos, sDATA)
                ' Button2 differs from Button1 only in where the marker goes: here it is on the
                ' second pair, which carries TextBox3.
                con.Longtobytes(&H7FFFFFFF, pos, sDATA)
                con.Singletobytes(TextBox3.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox5.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox7.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox9.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox11.Text, pos, sDATA)
                If frmMain.mws(idscale).Send_DATA(&H244, sDATA) Then
                    MsgBox(texte(5))
                Else
                    MsgBox(texte(6))
                End If
            Else
                MsgBox(texte(7))
            End If
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim result As MsgBoxResult = MsgBox(texte(15), MsgBoxStyle.YesNoCancel)
        If result = MsgBoxResult.Yes Then
            'Adjust values
            ReDim sDATA(47)
            Dim pos As Integer = 0
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox3.Text) And IsNumeric(TextBox5.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox11.Text) Then
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox1.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox3.Text, pos, sDATA)
                ' The marker is on the third pair, which carries TextBox5. Pressing Button3
                ' therefore sends the six integers as 0, 0, &H7FFFFFFF, 0, 0, 0, each followed by
                ' its box's value.
                con.Longtobytes(&H7FFFFFFF, pos, sDATA)
                con.Singletobytes(TextBox5.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox7.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox9.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox11.Text, pos, sDATA)
                If frmMain.mws(idscale).Send_DATA(&H244, sDATA) Then
                    MsgBox(texte(5))
                Else
                    MsgBox(texte(6))
                End If
            Else
                MsgBox(texte(7))
            End If
        End If
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim result As MsgBoxResult = MsgBox(texte(15), MsgBoxStyle.YesNoCancel)
        If result = MsgBoxResult.Yes Then
            'Adjust values
            ReDim sDATA(47)
            Dim pos As Integer = 0
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox3.Text) And IsNumeric(TextBox5.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox11.Text) Then
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox1.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox3.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox5.Text, pos, sDATA)
                ' The marker is on the fourth pair, which carries TextBox7.
                con.Longtobytes(&H7FFFFFFF, pos, sDATA)
                con.Singletobytes(TextBox7.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox9.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox11.Text, pos, sDATA)
                If frmMain.mws(idscale).Send_DATA(&H244, sDATA) Then
                    MsgBox(texte(5))
                Else
                    MsgBox(texte(6))
                End If
            Else
                MsgBox(texte(7))
            End If
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim result As MsgBoxResult = MsgBox(texte(15), MsgBoxStyle.YesNoCancel)
        If result = MsgBoxResult.Yes Then
            'Adjust values
            ReDim sDATA(47)
            Dim pos As Integer = 0
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox3.Text) And IsNumeric(TextBox5.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox11.Text) Then
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox1.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox3.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox5.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox7.Text, pos, sDATA)
                ' The marker is on the fifth pair, which carries TextBox9.
                con.Longtobytes(&H7FFFFFFF, pos, sDATA)
                con.Singletobytes(TextBox9.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox11.Text, pos, sDATA)
                If frmMain.mws(idscale).Send_DATA(&H244, sDATA) Then
                    MsgBox(texte(5))
                Else
                    MsgBox(texte(6))
                End If
            Else
                MsgBox(texte(7))
            End If
        End If
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim result As MsgBoxResult = MsgBox(texte(15), MsgBoxStyle.YesNoCancel)
        If result = MsgBoxResult.Yes Then
            'Adjust values
            ReDim sDATA(47)
            Dim pos As Integer = 0
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox3.Text) And IsNumeric(TextBox5.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox11.Text) Then
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox1.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox3.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox5.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox7.Text, pos, sDATA)
                con.Longtobytes(0, pos, sDATA)
                con.Singletobytes(TextBox9.Text, pos, sDATA)
                ' The marker is on the sixth and last pair, which carries TextBox11 and is written
                ' just before the final single.
                con.Longtobytes(&H7FFFFFFF, pos, sDATA)
                con.Singletobytes(TextBox11.Text, pos, sDATA)
                If frmMain.mws(idscale).Send_DATA(&H244, sDATA) Then
                    MsgBox(texte(5))
                Else
                    MsgBox(texte(6))
                End If
            Else
                MsgBox(texte(7))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Even-numbered boxes never keep focus: each hands it, with the text selected, to the odd box
    ''' before it. Tabbing or clicking onto TextBox2 therefore lands in TextBox1 ready for typing;
    ''' the five handlers below do the same for their pairs.
    ''' </summary>
    Private Sub TextBox2_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        TextBox1.SelectAll()
        TextBox1.Focus()
    End Sub
    Private Sub TextBox4_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        TextBox3.SelectAll()
        TextBox3.Focus()
    End Sub
    Private Sub TextBox6_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles TextBox6.GotFocus
        TextBox5.SelectAll()
        TextBox5.Focus()
    End Sub
    Private Sub TextBox8_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        TextBox7.SelectAll()
        TextBox7.Focus()
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        TextBox9.SelectAll()
        TextBox9.Focus()
    End Sub
    Private Sub TextBox12_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles TextBox12.GotFocus
        TextBox11.SelectAll()
        TextBox11.Focus()
    End Sub

    ''' <summary>
    ''' Refreshes only TextBox13 and TextBox15, so polling never overwrites weights the user is
    ''' typing. The whole read is skipped while LockMWS is set, and a Nothing result leaves both
    ''' boxes unchanged.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' pos is a new local on each tick, so it starts at 0 and TextBox13 is read from the start
        ' of the block, as in Load.
        Dim pos As Integer
        If Not LockMWS Then
            Dim data() As Byte = frmMain.mws(idscale).Get_Data(&H244, 56)
            If Not data Is Nothing Then
                TextBox13.Text = con.toLong(data, pos)
                ' Uses the same fixed offset &H30 as Load, so the value lies outside the 48 bytes
                ' the buttons overwrite.
                TextBox15.Text = (con.toSingle(data, &H30))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Selecting the whole entry on focus lets a typed value replace the old one without deleting
    ''' it first.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.SelectAll()
        TextBox1.Focus()
    End Sub
    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        ' Like TextBox1, this box selects its whole entry on focus, and so do TextBox5, 7, 9 and
        ' 11 below. Focus arriving through the even-box redirects keeps this selection too.
        TextBox3.SelectAll()
    End Sub
    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        TextBox5.SelectAll()
    End Sub
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        TextBox7.SelectAll()
    End Sub
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        TextBox9.SelectAll()
    End Sub
    Private Sub TextBox11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.GotFocus
        TextBox11.SelectAll()
    End Sub
End Class
