''' <summary>
''' Opens a scale's windows from frmMain's tree as a double-click does, on a new working file with one
''' scale of the given type at an address of the stand-in that stubs/scales.sh starts.
''' </summary>
Friend Module TreeWindows
    ''' <summary>
    ''' Builds a fresh file with one scale of the given type and IP, shows the main window and
    ''' refills the tree. Unless online is False, it then waits for mws(1).ONLINE.
    ''' </summary>
    Function ShowTree(ByVal idscaletype As Integer, ByVal ip As String, Optional ByVal online As Boolean = True) As frmMain
        idLanguage = 1
        NewWorkingFile()
        Dim main As frmMain = ShowMain()
        db1.insertData("INSERT INTO scale (idscaletype, description, number, serialno, ipaddress, netMask, Gateway) VALUES(" & idscaletype & ", 'TEST', 1, '1', '" & ip & "', '255.255.255.0', '10.77.0.1')")
        main.FILL_TREEVIEW()
        If online Then Assert.True(WaitFor(Function() main.mws(1).ONLINE))
        Return main
    End Function

    Function Open(ByVal main As frmMain, ByVal code As Integer) As Form
        ' The group node is found by the second ;-separated field of its Tag. First throws if no
        ' group has that code, and the double-click handler is called through reflection because
        ' it is not public.
        main.TreeView.SelectedNode = main.TreeView.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) Split(n.Tag, ";")(1) = code)
        GetType(frmMain).GetMethod("TreeView_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {main.TreeView, EventArgs.Empty})
        ' The opened window carries the node's Tag, which is how it is found among the MDI
        ' children.
        Return main.MdiChildren.First(Function(f) f.Tag = main.TreeView.SelectedNode.Tag)
    End Function
End Module

Public Class PanelTests
    ''' <summary>A click on a key as the mouse gives it: MouseDown, then MouseUp.</summary>
    Private Sub Click(ByVal key As Button)
        ' OnMouseDown and OnMouseUp are protected members of Control, so they are invoked through
        ' reflection in the order a real click raises them.
        For Each handler As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(key, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        Next
    End Sub

    <Fact>
    Public Sub SEPanel_ShowsTheDisplaySendsKeysAndScalesWithTheWindow()
        Dim f As frmSEOP = Open(ShowTree(1, "10.77.0.11"), 101)
        Try
            Assert.True(WaitFor(Function() f.Label1.Text.StartsWith("SE-10 ")))
            Click(f.T_7)
            Assert.True(WaitFor(Function() f.Label2.Text.StartsWith("Key 7 ")))
            Click(f.T_TARE)
            Assert.True(WaitFor(Function() f.Label2.Text.StartsWith("Key T ")))
            ' Twice the designed window (629 x 455, of which 35 are frame) doubles each key's bounds.
            f.Size = New Drawing.Size(1258, 875)
            ' Halving each value gives the key's designed bounds, (416, 330, 44, 44), so every
            ' coordinate has doubled.
            Assert.Equal(New Drawing.Rectangle(832, 660, 88, 88), f.T_0.Bounds)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Z2Panel_KeepsRunningWhileTheScaleIsOffline()
        Dim f As frmZ2OP = Open(ShowTree(3, "10.77.0.99", False), 103)
        Try
            ' Each tick gets no reply; the display stays empty and nothing throws.
            Assert.False(WaitFor(Function() f.Label1.Text.Trim <> "", 2))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Resizer_ScalesAControlThreeLevelsDownAndLeavesHiddenControlsHidden()
        ' A borderless form makes the client area equal the form size, so going from 400x300 to
        ' 800x600 doubles every bound exactly.
        Dim f As New Form With {.FormBorderStyle = FormBorderStyle.None, .Size = New Drawing.Size(400, 300)}
        Dim panel As New Panel With {.Name = "panel", .Bounds = New Drawing.Rectangle(0, 0, 200, 150)}
        Dim group As New GroupBox With {.Name = "group", .Bounds = New Drawing.Rectangle(10, 10, 100, 100)}
        Dim key As New Button With {.Name = "key", .Bounds = New Drawing.Rectangle(10, 20, 30, 30), .Visible = False}
        Dim note As New Label With {.Name = "note", .Bounds = New Drawing.Rectangle(250, 10, 50, 20), .Visible = False}
        group.Controls.Add(key)
        panel.Controls.Add(group)
        f.Controls.AddRange({panel, note})
        f.Show()
        Try
            ' The resizer is created after Show, so it records the 400x300 layout as its base.
            Dim rez As New clsResizer(f)
            f.Size = New Drawing.Size(800, 600)
            ' The key sits three levels down (form, panel, group). Its (10, 20, 30, 30) doubling
            ' to (20, 40, 60, 60) shows that nested controls are scaled too.
            Assert.Equal(New Drawing.Rectangle(20, 40, 60, 60), key.Bounds)
            Assert.Equal({True, True, False, False}, {panel.Visible, group.Visible, key.Visible, note.Visible})
        Finally
            f.Close()
        End Try
    End Sub
End Class
