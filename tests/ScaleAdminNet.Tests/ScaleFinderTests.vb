''' <summary>
''' Find Scale and IP change against the scale stand-in (stubs/scales.sh: 10001 SE-100 at 10.77.0.11,
''' 10002 Z1-200 at 10.77.0.12). The broadcast address setting is pointed at the stand-in's network
''' before either form is made, so nothing is sent to 255.255.255.255.
''' </summary>
Public Class ScaleFinderTests
    Private Sub NewFileOnStandInNetwork()
        idLanguage = 1
        NewWorkingFile()
        db.insertData("UPDATE Parameter SET Value = '10.77.0.255' WHERE idParameter = 10")
        Assert.Equal("10.77.0.255", db.queryScalar("SELECT Value FROM Parameter WHERE idParameter = 10"))
    End Sub

    <Fact>
    Public Sub FindScale_ListsAddsSavesAndRemovesScales()
        NewFileOnStandInNetwork()
        Dim f As New frmScaleFinder
        f.Show()
        Assert.True(WaitFor(Function() f.FindGrid.Rows.Count = 2 OrElse Refresh(f)))
        Dim found = f.FindGrid.Rows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Cells(0).Value).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Trim(c.Value)))).ToArray()
        Assert.Equal({"10001|10.77.0.11|255.255.255.0|10.77.0.1|SE-100", "10002|10.77.0.12|255.255.255.0|10.77.0.1|Z1-200"}, found)
        f.FindGrid.SelectAll()
        f.cmdAdd.PerformClick()
        Assert.Equal(0, f.FindGrid.Rows.Count)
        f.cmdOK.PerformClick()
        Dim saved = db1.queryDatatable("SELECT s.serialno || ' ' || s.ipaddress || ' ' || t.identifier FROM scale AS s, scaletype AS t WHERE s.idscaletype = t.idscaletype ORDER BY s.serialno").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
        Assert.Equal({"10001 10.77.0.11 SE", "10002 10.77.0.12 Z1"}, saved)
        Assert.Equal(18L, db1.queryScalar("SELECT COUNT(*) FROM scaledata AS d, scale AS s, scaleparameter AS p WHERE d.idscale = s.idscale AND d.idscaleparameter = p.idscaleparameter AND p.idscaletype = s.idscaletype AND d.value = p.defaultvalue"))

        ' Reopened, the saved scales are listed and not offered again; a renamed one is updated
        ' and a removed one is deleted with its scaledata.
        f = New frmScaleFinder
        f.Show()
        Assert.Equal(2, f.Grid.Rows.Count)
        Assert.Equal(0, f.FindGrid.Rows.Count)
        ' Saved scales show their type as found scales do, so one removed and added back keeps it.
        Assert.Equal({"SE", "Z1"}, f.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(6).Value)).OrderBy(Function(t) t).ToArray())
        Dim kept As String = f.Grid.Rows(0).Cells(2).Value
        f.Grid.Rows(0).Cells(0).Value = "Left 'A'"
        Dim removed As String = f.Grid.Rows(1).Cells(2).Value
        f.Grid.Rows.RemoveAt(1)
        ' A scale no longer in the list is offered again.
        Assert.True(WaitFor(Function() f.FindGrid.Rows.Count = 1 OrElse Refresh(f)))
        Assert.Equal(removed, f.FindGrid.Rows(0).Cells(0).Value)
        f.cmdOK.PerformClick()
        Assert.Equal("Left 'A'|" & kept, String.Join("|", db1.queryDatatable("SELECT description, serialno FROM scale").Rows(0).ItemArray))
        Assert.Equal(1L, db1.queryScalar("SELECT COUNT(*) FROM scale"))
        Assert.Equal(9L, db1.queryScalar("SELECT COUNT(*) FROM scaledata WHERE idscale = (SELECT idscale FROM scale)"))
        Assert.Equal(9L, db1.queryScalar("SELECT COUNT(*) FROM scaledata"))
    End Sub

    ''' <summary>
    ''' Scales that answer after FindScales' short wait need a Refresh, as in the program.
    ''' </summary>
    Private Function Refresh(ByVal f As frmScaleFinder) As Boolean
        f.cmdRefresh.PerformClick()
        Return False
    End Function

    Private ReadOnly Property Main As frmMain
        Get
            Return Global.ScaleAdmin.Net.My.MyProject.Forms.frmMain
        End Get
    End Property

    <Fact>
    Public Sub IPChange_MovesTheScaleAndTheTreeFollows()
        NewFileOnStandInNetwork()
        Dim id As Integer = db1.insertData("INSERT INTO scale (idscaletype, description, number, serialno, ipaddress, netMask, Gateway) VALUES (1, 'Left', 1, '10001', '10.77.0.11', '255.255.255.0', '10.77.0.1')")
        Dim moved As New clsMWS("10.77.0.21")
        Try
            Dim f As New frmIPChange
            f.Tag = id & ";996;10.77.0.11"
            f.Show()
            Assert.Equal("255.255.255.0", f.txtMASK.Text)
            f.txtIP.Text = "10.77.0.21"
            f.Button2.PerformClick()
            Assert.True(WaitFor(Function() moved.ONLINE))
            Assert.Equal("10.77.0.21", db1.queryScalar("SELECT ipaddress FROM scale WHERE idscale = " & id))
            Assert.Contains(id & ";996;10.77.0.21", Main.TreeView.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) CStr(n.Tag)))
            Assert.True(WaitFor(Function() Main.mws(id).ONLINE))
            moved.KILL()
            Main.TreeView.Nodes.Clear()
            Main.mws(id).KILL()
            Main.mws.Clear()
        Finally
            ' Back to the stand-in's own address, which the other tests use.
            Using u As New System.Net.Sockets.UdpClient()
                u.EnableBroadcast = True
                Dim b() As Byte = Text.Encoding.ASCII.GetBytes("10001 5 0 10.77.0.11 255.255.255.0 10.77.0.1")
                u.Send(b, b.Length, New System.Net.IPEndPoint(System.Net.IPAddress.Parse("10.77.0.255"), 8001))
            End Using
        End Try
        Dim back As New clsMWS("10.77.0.11")
        Assert.True(WaitFor(Function() back.ONLINE))
        back.KILL()
    End Sub
End Class
