''' <summary>
''' The adjustment block at register &amp;H244 of scale 10001 (10.77.0.11) and 10002 (10.77.0.12). The Set
''' buttons ask texte(15) in a box first; the tests write what follows the question.
''' </summary>
Public Class AdjustTests
    Private con As New clsVariableConversation

    ''' <summary>The scale's flag and value of the empty-scale point and of weight 1.</summary>
    Private Function Block(ByVal mws As clsMWS) As String
        Dim data() As Byte = mws.Get_Data(&H244, 16)
        Return con.toLong(data, 0) & " " & con.toSingle(data, 4) & " " & con.toLong(data, 8) & " " & con.toSingle(data, 12)
    End Function

    <Fact>
    Public Sub Adjust6_ShowsTheBlockAsSetWritesItAndRefreshesTheWeight()
        Dim main As frmMain = ShowTree(1, "10.77.0.11")
        ' What the Set beside weight 2 writes: each value after its flag, &H7FFFFFFF before weight 2.
        Dim data(47) As Byte, pos As Integer
        For i As Integer = 0 To 5
            con.Longtobytes(If(i = 2, &H7FFFFFFF, 0), pos, data)
            con.Singletobytes(i * 10 + 0.5, pos, data)
        Next
        Assert.True(main.mws(1).Send_DATA(&H244, data))
        Assert.True(main.mws(1).Send_DATA(&H244 + &H30 \ 2, BitConverter.GetBytes(0)))
        Dim f As frmAdjust6 = Open(main, 997)
        Try
            Assert.Equal(texte(36) & " TEST [1]", f.Text)
            Assert.Equal({"0", "0.5", "10.5", "20.5", "30.5", "40.5", "50.5", "0"}, {f.TextBox13.Text, f.TextBox1.Text, f.TextBox3.Text, f.TextBox5.Text, f.TextBox7.Text, f.TextBox9.Text, f.TextBox11.Text, f.TextBox15.Text})
            pos = 0
            con.Singletobytes(12.5, pos, data)
            Assert.True(main.mws(1).Send_DATA(&H244 + &H30 \ 2, data.Take(4).ToArray))
            Assert.True(WaitFor(Function() f.TextBox15.Text = "12.5"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Adjust2_SetWritesBothValuesWithTheFlagOfThePointAndReopeningShowsThem()
        Dim main As frmMain = ShowTree(2, "10.77.0.12")
        Dim f As frmAdjust2 = Open(main, 995)
        f.TextBox1.Text = "1.5"
        f.TextBox3.Text = "2000.25"
        Assert.Equal(texte(5), f.SetPoint(True))
        f.Close()
        Assert.Equal("0 1.5 2147483647 2000.25", Block(main.mws(1)))
        f = Open(main, 995)
        Try
            Assert.Equal({"1.5", "2000.25"}, {f.TextBox1.Text, f.TextBox3.Text})
            ' A value that is not a number writes nothing.
            f.TextBox3.Text = "x"
            Assert.Equal(texte(7), f.SetPoint(False))
            Assert.Equal("0 1.5 2147483647 2000.25", Block(main.mws(1)))
        Finally
            f.Close()
        End Try
    End Sub
End Class
