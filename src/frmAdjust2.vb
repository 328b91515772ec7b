''' <summary>
''' Two-point adjustment (empty scale and one weight) of the block at &amp;H244 that frmAdjust6 adjusts
''' with six points: the digit count at byte 0, the empty-scale value at 4, the flag of weight 1 at 8,
''' weight 1 at 12 and the current weight at &amp;H30.
''' </summary>
Public Class frmAdjust2
    Private con As New clsVariableConversation
    Private idscale As Integer

    Private Sub frmAdjust2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = texte(36) & " " & Me.Text
        idscale = CInt(Split(Me.Tag, ";", 2)(0))
        Call translate_form(Me)
        Dim data() As Byte = ReadBlock()
        If Not data Is Nothing Then
            TextBox1.Text = con.toSingle(data, 4)  'Empty scale
            TextBox3.Text = con.toSingle(data, 12)  'Weight 1
        End If
    End Sub

    ''' <summary>
    ''' Reads the block and shows the digit count and the current weight; Nothing when the scale
    ''' does not answer.
    ''' </summary>
    Private Function ReadBlock() As Byte()
        Dim data() As Byte = frmMain.mws(idscale).Get_Data(&H244, 56)
        If Not data Is Nothing Then
            TextBox13.Text = con.toLong(data, 0)
            TextBox15.Text = con.toSingle(data, &H30)
        End If
        Return data
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Not LockMWS Then ReadBlock()
    End Sub

    ''' <summary>
    ''' Button1 sets the empty-scale point, Button2 the weight. No and Cancel leave the scale unchanged.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click
        If MsgBox(texte(15), MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then MsgBox(SetPoint(sender Is Button2))
    End Sub

    ''' <summary>
    ''' Writes both values back to &amp;H244 with &amp;H7FFFFFFF in the flag in front of the chosen
    ''' point and 0 in the other, and returns the message to show. Nothing is sent unless both
    ''' values are numeric.
    ''' </summary>
    Friend Function SetPoint(ByVal weight As Boolean) As String
        If Not (IsNumeric(TextBox1.Text) And IsNumeric(TextBox3.Text)) Then Return texte(7)
        Dim sDATA(15) As Byte, pos As Integer = 0
        con.Longtobytes(If(weight, 0, &H7FFFFFFF), pos, sDATA)
        con.Singletobytes(TextBox1.Text, pos, sDATA)
        con.Longtobytes(If(weight, &H7FFFFFFF, 0), pos, sDATA)
        con.Singletobytes(TextBox3.Text, pos, sDATA)
        If frmMain.mws(idscale).Send_DATA(&H244, sDATA) Then Return texte(5)
        Return texte(6)
    End Function

    ''' <summary>
    ''' The unit boxes only show "kg": focus goes on to the value box beside them, whose whole value
    ''' is selected on entry so that typing replaces it.
    ''' </summary>
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus, TextBox4.GotFocus
        If sender Is TextBox2 Then TextBox1.Focus() Else TextBox3.Focus()
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox3.GotFocus
        sender.SelectAll()
    End Sub
End Class
