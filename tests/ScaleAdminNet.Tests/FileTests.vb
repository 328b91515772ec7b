''' <summary>
''' Working files, recent files, windows, language and About through frmMain's default instance.
''' </summary>
Public Class FileTests
    ''' <summary>
    ''' Every test in this class drives this one window, so its MDI children, tree and recent-file
    ''' menu carry over from test to test unless a test clears them.
    ''' </summary>
    Private ReadOnly Main As frmMain = Global.ScaleAdmin.Net.My.MyProject.Forms.frmMain

    ''' <summary>
    ''' The five recent entries live both in LAST_OPEN(0..4) and in Parameter rows 4 to 8; the
    ''' reorder test shows row 8 holding the fifth. Both are emptied so that no test starts with
    ''' another's list.
    ''' </summary>
    Private Sub ClearRecent()
        For i As Integer = 0 To 4
            LAST_OPEN(i) = ""
        Next
        db.insertData("UPDATE Parameter SET Value = '' WHERE idParameter BETWEEN 4 AND 8")
    End Sub

    ''' <summary>Lets each scale's Modbus timer make its first connect, which FILL_TREEVIEW's KILL needs.</summary>
    Private Sub Pump()
        ' The condition never turns true, so WaitFor always runs out its whole limit of 1 instead
        ' of returning early.
        WaitFor(Function() False, 1)
    End Sub

    ''' <summary>Runs frmMain's OpenFile(String), as a recent item or the Open dialog does.</summary>
    Private Sub OpenFile(ByVal fn As String)
        ' OpenFile is not public, so reflection looks it up. The explicit {String} parameter list
        ' selects the single-string overload.
        GetType(frmMain).GetMethod("OpenFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing).Invoke(Main, {fn})
        Pump()
    End Sub

    ''' <summary>
    ''' Closing every window first and then creating a fresh file gives each caller a file with
    ''' scale 'Alpha' number 1. An empty windowTag stores no window; otherwise one openWindows row
    ''' is stored with that Tag. idLanguage 1 makes the tree captions the English ones that the
    ''' asserts expect.
    ''' </summary>
    Private Function FileWithScale(ByVal windowTag As String) As String
        ' Windows left by other tests would be stored into the next file opened.
        Main.CloseAllToolStripMenuItem.PerformClick()
        idLanguage = 1
        Dim fn As String = NewWorkingFile()
        db1.insertData("INSERT INTO scale VALUES (1, 1, 'Alpha', 1, 'S1', '127.0.0.1', '255.255.255.0', '0.0.0.0')")
        If windowTag <> "" Then db1.insertData("INSERT INTO openWindows VALUES (10, 20, 300, 200, 0, '" & windowTag & "', 'Alpha [1]')")
        Return fn
    End Function

    <Fact>
    Public Sub RecentItem_OpensTheFileWithItsTreeAndLastWindows()
        ' fn restores one window tagged "1;2"; other restores none, so the window count shows
        ' which file is open.
        Dim fn As String = FileWithScale("1;2")
        Dim other As String = FileWithScale("")
        ClearRecent()
        LAST_OPEN(0) = fn
        Try
            ' FileMenu1 shows LAST_OPEN(0), so this click opens fn.
            Main.FileMenu1.PerformClick()
            Pump()
            Assert.Equal(fn, db_Filename)
            Assert.Equal("Alpha [1]", Main.TreeView.Nodes(0).Text)
            Assert.Equal("1;2", Main.MdiChildren.Single().Tag)
            ' Restoring the window consumes its stored row, which leaves openWindows empty while
            ' the file is open.
            Assert.Equal(0L, db1.queryScalar("SELECT COUNT(*) FROM openWindows"))
            ' Leaving the file stores its open window there again.
            LAST_OPEN(1) = other
            Main.FileMenu2.PerformClick()
            Pump()
            Assert.Equal(other, db_Filename)
            ' Opening other from the second slot moves it to the front and shifts fn to slot 2.
            ' Clicking FileMenu2 again therefore reopens fn, and its window comes back only if
            ' leaving fn stored it.
            Assert.Equal({other, fn}, LAST_OPEN.Take(2).ToArray())
            Assert.Equal(fn, Main.FileMenu2.Text)
            Main.FileMenu2.PerformClick()
            Pump()
            Assert.Equal("1;2", Main.MdiChildren.Single().Tag)
            Main.CloseAllToolStripMenuItem.PerformClick()
            Assert.Empty(Main.MdiChildren)
        Finally
            ClearRecent()
        End Try
    End Sub

    <Fact>
    Public Sub Reorder_Last5_MovesToFrontAndDropsTheFifth()
        NewWorkingFile()
        Try
            For i As Integer = 0 To 4
                LAST_OPEN(i) = "f" & i
            Next
            Reorder_Last5("f3")
            Assert.Equal({"f3", "f0", "f1", "f2", "f4"}, LAST_OPEN.Take(5).ToArray())
            Reorder_Last5("new")
            Assert.Equal({"new", "f3", "f0", "f1", "f2"}, LAST_OPEN.Take(5).ToArray())
            Assert.Equal("f2", db.queryScalar("SELECT Value FROM Parameter WHERE idParameter = 8"))
        Finally
            ClearRecent()
        End Try
    End Sub

    <Fact>
    Public Sub Language_SwitchesCaptionsGroupNamesAndIsStored()
        Dim fn As String = FileWithScale("")
        ClearRecent()
        ' The caption in both languages: the template ships only the German row, StartTests deletes
        ' the main window's rows, and an English row stored while the window showed German would
        ' hold "Datei".
        db.insertData("DELETE FROM text WHERE FormName = 'FRMMAIN' AND ControlName = 'FILEMENU'")
        db.insertData("INSERT INTO text (idLanguage, FormName, ControlName, Text) VALUES (1, 'FRMMAIN', 'FILEMENU', 'File'), (2, 'FRMMAIN', 'FILEMENU', 'Datei')")
        OpenFile(fn)
        Dim switchTo = Sub(id As Integer)
                           Dim item As New ToolStripMenuItem With {.Tag = id}
                           Main.LanguageToolStripMenuItem.DropDownItems.Add(item)
                           item.PerformClick()
                           Pump()
                           Main.LanguageToolStripMenuItem.DropDownItems.Remove(item)
                       End Sub
        Try
            switchTo(2)
            Assert.Equal("2", db.queryScalar("SELECT Value FROM Parameter WHERE idParameter = 3"))
            Assert.Equal("Datei", Main.FileMenu.Text)
            Assert.Equal("Wägen", Main.TreeView.Nodes(0).Nodes(0).Text)
            Assert.Equal("Justierung", Main.TreeView.Nodes(0).Nodes(3).Text)
            switchTo(1)
            Assert.Equal("File", Main.FileMenu.Text)
            Assert.Equal("Adjustment", Main.TreeView.Nodes(0).Nodes(3).Text)
            Assert.Equal(fn, Main.FileMenu1.Text)
        Finally
            switchTo(1)
            ClearRecent()
        End Try
    End Sub

    <Fact>
    Public Sub SaveAs_MakesTheCopyTheWorkingAndFirstRecentFile()
        FileWithScale("")
        ClearRecent()
        ' A Guid in the name keeps the copy from colliding with any file from an earlier run.
        Dim copy As String = Path.Combine(Path.GetTempPath(), "scaleadmin-test-" & Guid.NewGuid.ToString("N") & ".sdb")
        ' Save As blocks in a modal file dialog, so PerformClick only returns after the dialog
        ' closes. This timer ticks on the UI thread while the dialog runs; the dialog is the last
        ' form opened, and the timer types the path into it and accepts.
        Dim t As New Timer With {.Interval = 1500}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               ' Mono's file dialog: the file name box has the focus.
                               Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                               dialog.ActiveControl.Text = copy
                               dialog.AcceptButton.PerformClick()
                           End Sub
        t.Start()
        Try
            Main.SaveToolStripMenuItem.PerformClick()
            Assert.Equal(copy, db_Filename)
            Assert.Equal("Scale Administrator.NET - [" & copy & "]", Main.Text)
            Assert.Equal(copy, Main.FileMenu1.Text)
        Finally
            ' Disposing the timer makes sure that one which never fired cannot act on a later
            ' test's forms.
            t.Dispose()
            ClearRecent()
        End Try
    End Sub

    <Fact>
    Public Sub LeavingAFile_StoresEachWindowOnceAndNoDifferenceWindow()
        Dim fn As String = FileWithScale("1;2")
        Dim other As String = FileWithScale("")
        Try
            OpenFile(fn)
            ' The difference window is opened next to the restored one so the test can check that
            ' it is never stored with the file.
            Dim diff As New frmDiff With {.MdiParent = Main}
            diff.Show()
            ' A recent file that has gone away leaves the windows open on fn.
            OpenFile(fn & ".missing")
            OpenFile(other)
            OpenFile(fn)
            ' Single fails if the window was stored twice, whether by the failed open or by both
            ' moves away from fn, or if the difference window came back.
            Assert.Equal("1;2", Main.MdiChildren.Single().Tag)
            Assert.Equal(0L, db1.queryScalar("SELECT COUNT(*) FROM openWindows"))
        Finally
            Main.CloseAllToolStripMenuItem.PerformClick()
            ClearRecent()
        End Try
    End Sub

    <Fact>
    Public Sub Disconnected_WorkingFileOpensAgainOnTheNextQuery()
        NewWorkingFile()
        db1.disconnect()
        ' The query succeeds after disconnect, which shows that queryScalar connects again on its
        ' own; a new working file holds Parameter row 9.
        Assert.Equal(1L, db1.queryScalar("SELECT COUNT(*) FROM Parameter WHERE idParameter = 9"))
    End Sub

    <Fact>
    Public Sub About_ShowsTheBoxEachTime()
        ' A lambda rather than a variable, so each use reads the current default instance; after
        ' Close the next access gets a new box, which is what the second pass checks.
        Dim About = Function() Global.ScaleAdmin.Net.My.MyProject.Forms.frmAboutNew
        For i As Integer = 1 To 2
            Dim seen As Boolean = False, links As String = ""
            Dim t As New Timer With {.Interval = 800}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   seen = About().Visible AndAlso About().Opacity > 0
                                   ' Each LinkLabel link is cut out of the label text by its Start
                                   ' and Length, and the pieces are joined with spaces.
                                   links = String.Join(" ", From l As LinkLabel.Link In About().text1.Links Select About().text1.Text.Substring(l.Start, l.Length))
                                   About().Close()
                               End Sub
            t.Start()
            ' Returns when the box has faded out after Close.
            Main.AboutToolStripMenuItem.PerformClick()
            t.Dispose()
            Assert.True(seen)
            Assert.Equal("info@scalecorp.example www.scalecorp.example", links)
        Next
    End Sub
End Class
