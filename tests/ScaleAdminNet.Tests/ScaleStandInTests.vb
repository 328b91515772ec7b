''' <summary>
''' The link every scale job rests on, clsMWS over clsModbus, against the scale stand-in that
''' stubs/scales.sh starts: scale 10001 at 10.77.0.11, and no scale at 10.77.0.99.
''' </summary>
Public Class ScaleStandInTests
    <Fact>
    Public Sub OnlineScale_KeepsWritesAndAnswersTheKeyPanel()
        Dim mws As New clsMWS("10.77.0.11")
        Try
            Assert.True(WaitFor(Function() mws.ONLINE))
            Dim data() As Byte = Guid.NewGuid.ToByteArray()
            Assert.True(mws.Send_DATA(300, data))
            Assert.Equal(data, mws.Get_Data(300, data.Length))
            ' A write past the register memory gets an exception reply.
            Assert.False(mws.Send_DATA(65535, data))
            ' The key panels send the pressed key's code and read the two display lines back.
            Dim display() As Byte = mws.Read_Write_Data(50, New Byte() {55, 55, 0, 0}, 17)
            Assert.StartsWith("Key 7", Text.Encoding.ASCII.GetString(display, 16, 16))
        Finally
            mws.KILL()
        End Try
    End Sub

    <Fact>
    Public Sub ReplyInTwoPieces_IsReadWhole()
        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim server = Threading.Tasks.Task.Run(Sub()
                                                  Using c = listener.AcceptTcpClient(), st = c.GetStream()
                                                      Dim request(11) As Byte
                                                      st.Read(request, 0, 12)
                                                      st.Write(New Byte() {request(0), request(1), 0, 0, 0, 7, 1, 4, 4}, 0, 9)
                                                      Threading.Thread.Sleep(300)
                                                      st.Write(New Byte() {1, 2, 3, 4}, 0, 4)
                                                      Threading.Thread.Sleep(1000)
                                                  End Using
                                              End Sub)
        Dim mb As New clsModbus("127.0.0.1", CType(listener.LocalEndpoint, System.Net.IPEndPoint).Port)
        Try
            Assert.True(WaitFor(Function() mb.status))
            Assert.Equal(New Byte() {1, 2, 3, 4}, mb.GetData(0, 2))
        Finally
            mb.dispose()
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AbsentScale_StaysOfflineAndReadsNothing()
        Dim mws As New clsMWS("10.77.0.99")
        Try
            Assert.False(WaitFor(Function() mws.ONLINE, 3))
            Assert.Null(mws.Get_Data(0, 2))
        Finally
            mws.KILL()
        End Try
    End Sub
End Class
