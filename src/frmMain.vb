''' <summary>
''' Main MDI window that opens a scale database file, builds a tree of scales and their parameter
''' groups, and opens a child window for the node the user double-clicks. When a file is opened,
''' OpenFile saves the open windows into the old file and connects db1 to the new one. It may first
''' rebuild an older file from the ScaleAdmin.odb template, then it rebuilds the tree and restores
''' the windows stored in that file. FILL_TREEVIEW fills mws with one clsMWS per scale, and Timer1
''' polls those objects to update node icons. Node Tags of the form "idscale;kind[;ipaddress]" link
''' tree nodes, child windows, mws keys and the openWindows table.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' One clsMWS per scale, keyed by the scale's idscale. FILL_TREEVIEW rebuilds it, and
    ''' Timer1_Tick reads it using the first field of each root node's Tag.
    ''' </summary>
    Public mws As New SortedList(Of Integer, clsMWS)
    Dim firstload As Boolean

    ''' <summary>
    ''' Incremented by ShowNewForm for each child window it shows; no shown code ever lowers it.
    ''' </summary>
    Public m_ChildFormNumber As Integer
    ''' <summary>
    ''' Start folder for the New, Open and Save As file dialogs.
    ''' </summary>
    Dim DB_PATH As String = Application.StartupPath

    ''' <summary>
    ''' Stores the open child windows in the current file so they reappear the next time it is
    ''' opened.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call saveLastWindows()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        firstload = True
        ' These two command-line switches only set Parameter row 1 in db to 1 or 0, show a message
        ' and end the program at once, without loading any file.
        If LCase(Command) = "-makezippe" Then
            db.insertData("UPDATE Parameter SET Value = 1 WHERE idParameter = 1")
            MsgBox("Telbevel Version Aktiv!")
            End
        ElseIf LCase(Command) = "-makegaltavio" Then
            db.insertData("UPDATE Parameter SET Value = 0 WHERE idParameter = 1")
            MsgBox("Galtavio Version Aktiv!")
            End
        End If
        Dim sql As String = "SELECT * FROM Language"
        Dim dt As DataTable = db.queryDatatable(sql, "")
        Dim item As ToolStripItem, i As Integer
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                ' Each language entry carries its idLanguage in Tag, which
                ' LanguageToolStripMenuItem_DropDownItemClicked stores and applies.
                item = LanguageToolStripMenuItem.DropDownItems.Add(dt.Rows(i).Item("description"))
                item.Tag = dt.Rows(i).Item("idLanguage")
            Next
        End If
        translate_form(Me)

        ' Parameter rows 4 to 8, in id order, hold the five recently opened files; they fill
        ' LAST_OPEN(0) to LAST_OPEN(4), and a null value becomes "".
        sql = "SELECT value FROM Parameter WHERE idParameter > 3 AND idParameter < 9 ORDER BY idparameter"

        dt = db.queryDatatable(sql, "")
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                LAST_OPEN(i) = IIf(IsDBNull(dt.Rows(i).Item(0)), "", dt.Rows(i).Item(0))
            Next
            Call UpdateLAST5()
        End If
        ' The most recent file is reopened automatically on start. An empty first slot means no
        ' file is opened and the tree stays empty.
        If LAST_OPEN(0) <> "" Then
            Call OpenFile(LAST_OPEN(0))
            Call openLastWindows(e)
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim item As TreeNode
        Dim sarr() As String

        ' Only root nodes are visited; their Tag is "idscale;0", so sarr(0) is the key into mws.
        For Each item In TreeView.Nodes
            sarr = Split(item.Tag, ";", 3)
            ' The icon is changed only when clsMWS reports a state change, and the flag is cleared
            ' so the next tick skips it. Image 1 marks online and 2 offline.
            If mws.Item(sarr(0)).statechanged Then
                mws.Item(sarr(0)).statechanged = False
                If mws.Item(sarr(0)).ONLINE Then
                    item.ImageIndex = 1
                    item.SelectedImageIndex = 1
                Else
                    item.ImageIndex = 2
                    item.SelectedImageIndex = 2
                End If
            End If
            ' Every online scale is polled on each tick, whether or not its state changed.
            If mws.Item(sarr(0)).ONLINE Then
                mws.Item(sarr(0)).Get_Data(0, 1)
            End If
        Next

        StatusLabel.Text = db_Filename
        ' While the template file itself is the current file, all actions that use a scale or save
        ' or print are disabled. The compare ignores case.
        If UCase(db_Filename) = UCase(Application.StartupPath & "\scaleadmin.odb") Then
            btnFindScale.Enabled = False
            btndownload.Enabled = False
            btnCompare.Enabled = False
            btnUpload.Enabled = False
            SaveToolStripButton.Enabled = False
            PrintToolStripButton.Enabled = False
            PrintPreviewToolStripButton.Enabled = False

        Else
            btnFindScale.Enabled = True
            btndownload.Enabled = True
            btnCompare.Enabled = True
            btnUpload.Enabled = True
            SaveToolStripButton.Enabled = True
            PrintToolStripButton.Enabled = True
            PrintPreviewToolStripButton.Enabled = True

        End If
    End Sub

#Region "Main File Handling"
    ''' <summary>
    ''' Shows Childform as an MDI child and then applies any saved geometry. A left or top of -999,
    ''' a width or height of 0, or a WindowState of 0 keeps the size and place Windows chose.
    ''' Geometry is set after Show so it overrides that default placement.
    ''' </summary>
    Private Sub ShowNewForm(ByVal Childform As Form, ByVal e As EventArgs, ByVal text As String, ByVal tag As String, Optional ByVal left As Integer = -999, Optional ByVal top As Integer = -999, Optional ByVal width As Integer = 0, Optional ByVal height As Integer = 0, Optional WindowState As Integer = 0)
        ' Create a new instance of the form to be created.
        ' Make it a child of this MDI form before showing it.
        Childform.MdiParent = Me

        m_ChildFormNumber = m_ChildFormNumber + 1

        Childform.Text = text
        Childform.Tag = tag
        Childform.Show()
        If left > -999 Then Childform.Left = left
        If top > -999 Then Childform.Top = top
        If width > 0 Then Childform.Width = width
        If height > 0 Then Childform.Height = height
        If WindowState > 0 Then Childform.WindowState = WindowState

    End Sub

    Private Sub NewFileToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, NewToolStripMenuItem.Click
        Try
            ' Creates the new file as a copy of the ScaleAdmin.odb template, overwriting any file
            ' of the chosen name, then reconnects db1 and closes every child window, since they
            ' belong to the previous file.
            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.InitialDirectory = DB_PATH
            SaveFileDialog1.Filter = "SQLite Database (*.sdb)|*.sdb|All Files (*.*)|*.*"
            SaveFileDialog1.Title = "New File"

            If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                db_Filename = SaveFileDialog1.FileName
                Dim old_db As String = Application.StartupPath & "\ScaleAdmin.odb"
                My.Computer.FileSystem.CopyFile(old_db, db_Filename, True)
                Connect_Database(db1)
                For Each ChildForm As Form In Me.MdiChildren
                    ChildForm.Close()
                Next
                Me.Text = "Scale Administrator.NET - [" & db_Filename & "]"
                Call FILL_TREEVIEW()
                Call Reorder_Last5(db_Filename)
                Call UpdateLAST5()
            End If

        Catch x As Exception
            ' Any failure in copying or connecting is shown as the full exception text, and
            ' db_Filename may already hold the new name.
            MsgBox(x.ToString)
        End Try
    End Sub

    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click, OpenToolStripMenuItem.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.InitialDirectory = DB_PATH
        OpenFileDialog1.Filter = "SQLite Database (*.sdb)|*.sdb|All Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Call OpenFile(OpenFileDialog1.FileName)
        End If
    End Sub
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click, SaveToolStripMenuItem.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.InitialDirectory = DB_PATH
        SaveFileDialog1.Filter = "SQLite Database (*.sdb)|*.sdb|All Files (*.*)|*.*"

        If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Copies the current file to the new name and switches to the copy. Child windows stay
            ' open and the tree is not rebuilt, because the copy has the same contents. Choosing
            ' the current name only shows texte(2).
            If db_Filename <> SaveFileDialog1.FileName Then
                Dim old_db As String = db_Filename
                db_Filename = SaveFileDialog1.FileName
                My.Computer.FileSystem.CopyFile(old_db, db_Filename, True)
                Connect_Database(db1)
                Me.Text = "Scale Administrator.NET - [" & db_Filename & "]"
                Call Reorder_Last5(db_Filename)
                Call UpdateLAST5()
            Else
                MsgBox(texte(2), MsgBoxStyle.Critical)
            End If
        End If
    End Sub
#End Region

#Region "Menu Parameter"
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
#End Region

#Region "Menupunkt ""EDIT"""
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "Menupunkt ""WINDOWS"""
    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub
    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub
    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub
    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub
#End Region

#Region "Menupunkt ""HELP"""
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' The Telbevel flag chooses which about dialog is shown.
        If Telbevel Then
            frmAboutTelbevel.ShowDialog(Me)
        Else
            frmAboutNew.ShowDialog(Me)
        End If
    End Sub
    Private Sub DocuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocuToolStripMenuItem.Click
        ' Language id 1 opens the English manual; every other id opens the German one.
        If idLanguage = 1 Then
            Process.Start(Application.StartupPath & "\ScaleAdmin_Net_en.pdf")
        Else
            Process.Start(Application.StartupPath & "\ScaleAdmin_Net_de.pdf")
        End If
    End Sub
#End Region

    Private Sub btndownload_Click(sender As Object, e As EventArgs) Handles btndownload.Click
        ' frmUpDownLoad reads its Tag to choose its mode: 1 here, 2 for upload, 3 for compare.
        frmUpDownLoad.Tag = 1
        frmUpDownLoad.ShowDialog()
        Try
            Dim f As Form
            ' After a download, every open grid window is flagged with mustRefresh.
            For Each f In MdiChildren
                If TypeOf f Is frmGrid Then
                    CType(f, frmGrid).mustRefresh = True
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnCompare_Click(sender As Object, e As EventArgs) Handles btnCompare.Click
        frmUpDownLoad.Tag = 3
        frmUpDownLoad.ShowDialog()
    End Sub

    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        frmUpDownLoad.Tag = 2
        frmUpDownLoad.ShowDialog()
    End Sub

    Private Sub PrintToolStripButton_Click(sender As Object, e As EventArgs) Handles PrintToolStripButton.Click, PrintToolStripMenuItem.Click
        frmPrint.ShowDialog()
    End Sub

    Private Sub LanguageToolStripMenuItem_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles LanguageToolStripMenuItem.DropDownItemClicked
        ' The chosen id is saved in Parameter row 3 of db. The texts are then reloaded and the
        ' form retranslated, and the tree is rebuilt because its group captions are queried by
        ' idLanguage.
        db.insertData("UPDATE parameter SET value = " & CInt(e.ClickedItem.Tag) & " WHERE idParameter = 3")
        idLanguage = e.ClickedItem.Tag
        Call Load_Texte()
        translate_form(Me)
        UpdateLAST5()
        FILL_TREEVIEW()
    End Sub

    Private Sub FileMenu1_Click(sender As Object, e As EventArgs) Handles FileMenu1.Click
        ' The five recent-file entries open LAST_OPEN(0) to LAST_OPEN(4); UpdateLAST5 hides the
        ' entries whose slot is empty.
        Call OpenFile(LAST_OPEN(0))
    End Sub
    Private Sub FileMenu2_Click(sender As Object, e As EventArgs) Handles FileMenu2.Click
        Call OpenFile(LAST_OPEN(1))
    End Sub
    Private Sub FileMenu3_Click(sender As Object, e As EventArgs) Handles FileMenu3.Click
        Call OpenFile(LAST_OPEN(2))
    End Sub
    Private Sub FileMenu4_Click(sender As Object, e As EventArgs) Handles FileMenu4.Click
        Call OpenFile(LAST_OPEN(3))
    End Sub
    Private Sub FileMenu5_Click(sender As Object, e As EventArgs) Handles FileMenu5.Click
        Call OpenFile(LAST_OPEN(4))
    End Sub

    Private Sub TreeView_DoubleClick(sender As Object, e As EventArgs) Handles TreeView.DoubleClick
        If TreeView.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Dim form As Form, tempP() As String, temp As Integer
        For Each form In MdiChildren
            ' If a child window already has this node's Tag, it is brought to the front instead of
            ' opening a second copy.
            If form.Tag = TreeView.SelectedNode.Tag Then
                form.Activate()
                Exit Sub
            End If
        Next
        ' The second Tag field picks the window type. For example "7;102" (BWS_OP with OP_TYPE 2)
        ' opens frmZ1OP, and "7;997;" plus an address opens frmAdjust6. Any other non-zero value
        ' is a parameter group id and opens frmGrid. A root node ("7;0") opens nothing, so Parent
        ' is only read on child nodes.
        tempP = Split(TreeView.SelectedNode.Tag, ";", 3)
        temp = tempP(1)
        If temp = 101 Then
            Call ShowNewForm(New frmSEOP, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 102 Then
            Call ShowNewForm(New frmZ1OP, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 103 Then
            Call ShowNewForm(New frmZ2OP, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 104 Then
            Call ShowNewForm(New frmZ3OP, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 105 Then
            Call ShowNewForm(New frmZ4OP, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 995 Then
            Call ShowNewForm(New frmAdjust2, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 996 Then
            ' The IP change dialog is modal rather than an MDI child, so it is never found by the
            ' Tag search above.
            frmIPChange.Tag = TreeView.SelectedNode.Tag
            frmIPChange.ShowDialog()
        ElseIf temp = 997 Then
            Call ShowNewForm(New frmAdjust6, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 998 Then
            Call ShowNewForm(New frmFTP, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp = 999 Then
            Call ShowNewForm(New frmTelnet, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        ElseIf temp <> 0 Then
            Call ShowNewForm(New frmGrid, e, TreeView.SelectedNode.Parent.Text, TreeView.SelectedNode.Tag)
        End If
    End Sub

    ''' <summary>
    ''' After the scale finder closes, the tree and mws are rebuilt and every child window is
    ''' closed, since those windows were opened from the previous tree.
    ''' </summary>
    Private Sub btnFindScale_Click(sender As Object, e As EventArgs) Handles btnFindScale.Click
        Me.Cursor = Cursors.WaitCursor
        frmScaleFinder.ShowDialog()
        FILL_TREEVIEW()
        Dim form As Form
        For Each form In MdiChildren
            form.Close()
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Recreates the child windows listed in db1's openWindows table, with their saved caption, Tag
    ''' and geometry, using the same Tag rules as TreeView_DoubleClick. The rows are deleted once
    ''' all are restored.
    ''' </summary>
    Private Sub openLastWindows(ByVal e As System.EventArgs)
        Dim sql As String
        Dim dt As DataTable
        Dim i As Integer

        Try
            sql = "SELECT * FROM openWindows"
            dt = db1.queryDatatable(sql, "")
            If dt.Rows.Count > 0 Then
                Dim row As DataRow, tempp() As String, temp As Integer
                For i = 0 To dt.Rows.Count - 1
                    row = dt.Rows(i)
                    tempp = Split(row("Tag"), ";", 3)
                    temp = tempp(1)
                    If temp = 101 Then
                        Call ShowNewForm(New frmSEOP, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 102 Then
                        Call ShowNewForm(New frmZ1OP, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 103 Then
                        Call ShowNewForm(New frmZ2OP, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 104 Then
                        Call ShowNewForm(New frmZ3OP, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 105 Then
                        Call ShowNewForm(New frmZ4OP, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 995 Then
                        Call ShowNewForm(New frmAdjust2, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 996 Then
                        frmIPChange.Tag = TreeView.SelectedNode.Tag
                        frmIPChange.ShowDialog()
                    ElseIf temp = 997 Then
                        Call ShowNewForm(New frmAdjust6, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 998 Then
                        Call ShowNewForm(New frmFTP, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp = 999 Then
                        Call ShowNewForm(New frmTelnet, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    ElseIf temp <> 0 Then
                        Call ShowNewForm(New frmGrid, e, row("TEXT"), row("Tag"), row("left"), row("top"), row("width"), row("height"), row("windowstate"))
                    End If
                    row = Nothing
                Next
                db1.insertData("DELETE FROM openWindows")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes one openWindows row per child window into the current db1. It runs on closing and
    ''' from OpenFile before db1 is switched, so each file keeps its own window list.
    ''' </summary>
    Private Sub saveLastWindows()
        Dim sql As String
        ' Rows left by an earlier leave that did not switch the file are replaced, not added to.
        If db1 IsNot Nothing Then db1.insertData("DELETE FROM openWindows")
        For Each form As Form In MdiChildren
            With form
                ' Tag and Text go through SqlText so quotes inside them cannot break the
                ' statement.
                sql = "INSERT INTO openWindows (left, top, width, height, windowState, Tag, Text) VALUES(" & .Left & ", " & .Top & ", " & .Width & ", " & .Height & ", " & .WindowState & ", '" & SqlText(.Tag) & "', '" & SqlText(.Text) & "')"
                db1.insertData(sql)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Turns a value into SQL string-literal content: Nothing or DBNull give "", and each
    ''' apostrophe is doubled, so it's becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Replace(CStr(value), "'", "''")
    End Function


    ''' <summary>
    ''' Rebuilds the tree and mws from db1's scale table. While the template file is current it
    ''' returns at once, leaving both unchanged.
    ''' </summary>
    Sub FILL_TREEVIEW()
        If db_Filename = Application.StartupPath & "\ScaleAdmin.odb" Then
            Exit Sub
        End If
        TreeView.Nodes.Clear()
        ' Each existing clsMWS is KILLed before the list is cleared.
        For Each k As Integer In mws.Keys
            mws(k).KILL()
        Next

        mws.Clear()
        Dim sql As String = "SELECT * FROM scale order by number"
        Dim dt As DataTable = db1.queryDatatable(sql, "")
        Dim dt2 As DataTable
        Dim item As TreeNode, subitem As TreeNode
        Dim i As Integer, j As Integer

        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                ' Scales are listed in order of their number, shown as "description [number]".
                item = TreeView.Nodes.Add(dt.Rows(i).Item("description") & " [" & dt.Rows(i).Item("number") & "]")
                item.Tag = dt.Rows(i).Item("idscale") & ";0"
                ' mws.Add throws if two scale rows share an idscale.
                mws.Add(dt.Rows(i).Item("Idscale"), New clsMWS(dt.Rows(i).Item("IPAddress")))
                ' Lists the parameter groups that have parameters for this scale's type, with
                ' captions in the current language. Each becomes a child node tagged
                ' "idscale;idscaleparametergroup".
                sql = "SELECT t.text as 'Description', spg.idscaleparametergroup FROM scaleparametergroup as spg, text as t, scaleparameter as sp WHERE t.idscaleparametergroup = spg.idscaleparametergroup AND t.idlanguage = " & idLanguage & " AND sp.idscaleparametergroup = spg.idscaleparametergroup AND sp.idscaletype = " & dt.Rows(i).Item("idscaletype") & " group by spg.idscaleparametergroup order by spg.idscaleparametergroup"
                dt2 = db1.queryDatatable(sql, "")
                If dt2.Rows.Count > 0 Then
                    For j = 0 To dt2.Rows.Count - 1
                        subitem = item.Nodes.Add(dt2.Rows(j).Item("description"))
                        subitem.Tag = dt.Rows(i).Item("idscale") & ";" & dt2.Rows(j).Item("idscaleparametergroup")
                    Next
                End If

                sql = "SELECT st.op_type, s.ipaddress, st.canadjust FROM scaletype AS st, scale AS s WHERE s.idscaletype = st.idscaletype AND s.idscale = " & dt.Rows(i).Item("idscale")
                dt2 = db1.queryDatatable(sql, "")
                If dt2.Rows.Count > 0 Then
                    If Not IsDBNull(dt2.Rows(0).Item("OP_TYPE")) Then
                        subitem = item.Nodes.Add("BWS_OP")
                        ' The BWS_OP node's kind is 100 plus OP_TYPE, so OP_TYPE 3 gives 103 and
                        ' opens frmZ2OP. It is added only when OP_TYPE is not null.
                        subitem.Tag = dt.Rows(i).Item("idscale") & ";" & 100 + dt2.Rows(0).Item("OP_TYPE")
                    End If

                    ' canadjust 6 adds an adjust node of kind 997 and canadjust 2 one of kind 995;
                    ' other values add none. The address is appended as the third Tag field.
                    If dt2.Rows(0).Item("canadjust") = 6 Then
                        subitem = item.Nodes.Add(texte(12))
                        subitem.Tag = dt.Rows(i).Item("idscale") & ";" & 997 & ";" & dt2.Rows(0).Item("ipaddress")
                    End If

                    If dt2.Rows(0).Item("canadjust") = 2 Then
                        subitem = item.Nodes.Add(texte(12))
                        subitem.Tag = dt.Rows(i).Item("idscale") & ";" & 995 & ";" & dt2.Rows(0).Item("ipaddress")
                    End If

                    ' The IP change (996), FTP (998) and Telnet (999) nodes are added to every
                    ' scale whose scale type row is found.
                    subitem = item.Nodes.Add(texte(16))
                    subitem.Tag = dt.Rows(i).Item("idscale") & ";" & 996 & ";" & dt2.Rows(0).Item("ipaddress")
                    item.Nodes.Add(texte(27)).Tag = dt.Rows(i).Item("idscale") & ";" & 998 & ";" & dt2.Rows(0).Item("ipaddress")
                    item.Nodes.Add(texte(26)).Tag = dt.Rows(i).Item("idscale") & ";" & 999 & ";" & dt2.Rows(0).Item("ipaddress")
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Copies the five LAST_OPEN slots into the recent-file menu entries and hides each entry whose
    ''' slot is empty.
    ''' </summary>
    Private Sub UpdateLAST5()
        FileMenu1.Text = LAST_OPEN(0)
        FileMenu1.Visible = Not (LAST_OPEN(0) = "")
        FileMenu2.Text = LAST_OPEN(1)
        FileMenu2.Visible = Not (LAST_OPEN(1) = "")
        FileMenu3.Text = LAST_OPEN(2)
        FileMenu3.Visible = Not (LAST_OPEN(2) = "")
        FileMenu4.Text = LAST_OPEN(3)
        FileMenu4.Visible = Not (LAST_OPEN(3) = "")
        FileMenu5.Text = LAST_OPEN(4)
        FileMenu5.Visible = Not (LAST_OPEN(4) = "")
    End Sub

    ''' <summary>
    ''' Switches to file fn. The current windows are saved first, and db_Filename is set before each
    ''' Connect_Database call.
    ''' </summary>
    Private Sub OpenFile(ByVal fn As String)
        Dim sql As String
        Dim fileVersion As Single
        Dim old_db As String = db_Filename
        Call saveLastWindows()

        db_Filename = fn
        Try
            ' A missing file restores the old name and returns without a message; db1 is not
            ' reconnected here.
            If IO.File.Exists(db_Filename) Then
                Connect_Database(db1)
            Else
                db_Filename = old_db
                Exit Sub
            End If
        Catch ex As Exception
            db_Filename = old_db
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        ' Parameter row 9 is read from both the opened file (db1) and db. A file is rebuilt only
        ' when db's value is higher.
        sql = "SELECT value FROM parameter WHERE idparameter = 9"
        fileVersion = NullToZero(db1.queryScalar(sql))
        If CSng(NullToZero(db.queryScalar(sql))) > fileVersion Then
            ' Yes rebuilds the file. No or Cancel restores the previous file name and reconnects
            ' db1 to it, leaving the new file untouched.
            Dim Msg As MsgBoxResult = MsgBox(texte(17), MsgBoxStyle.YesNoCancel)
            If Msg = MsgBoxResult.Yes Then
                db1.disconnect()
                ' The old file is kept as fn.bak and read through db2. db_Filename points at the
                ' backup only for that connect.
                My.Computer.FileSystem.CopyFile(fn, fn & ".bak", True)
                db_Filename = fn & ".bak"
                Connect_Database(db2)
                db_Filename = fn

                Dim old_db1 As String = Application.StartupPath & "\ScaleAdmin.odb"
                ' fn is overwritten with the template, so every table except scale and scaleData
                ' starts from the template contents.
                My.Computer.FileSystem.CopyFile(old_db1, db_Filename, True)
                Connect_Database(db1)
                sql = "SELECT * FROM scale ORDER BY idScale"

                Dim dt As DataTable = db2.queryDatatable(sql, "")
                Dim row As DataRow, i As Integer, dt1 As DataTable, row1 As DataRow, j As Integer
                If dt.Rows.Count > 0 Then
                    For i = 0 To dt.Rows.Count - 1
                        row = dt.Rows(i)
                        If fileVersion >= 2 Then
                            sql = "INSERT INTO scale (idscale, idScaletype, description, number, serialno, ipaddress, netMask, Gateway) VALUES(" & row("idScale") & ", " & row("idScaletype") & ", '" & SqlText(row("description")) & "', " & row("number") & ", '" & SqlText(row("serialno")) & "', '" & SqlText(row("ipaddress")) & "', '" & SqlText(row("netMask")) & "', '" & SqlText(row("Gateway")) & "')"
                            db1.insertData(sql)
                        Else
                            sql = "INSERT INTO scale (idscale, idScaletype, description, number, serialno, ipaddress, netMask, Gateway) VALUES(" & row("idScale") & ", " & row("idScaletype") & ", '" & SqlText(row("description")) & "', " & row("number") & ", '" & SqlText(row("serialno")) & "', '" & SqlText(row("ipaddress")) & "', '255.255.255.0', '0.0.0.0')"
                            db1.insertData(sql)
                        End If
                        row = Nothing
                        ' All scaleData rows of this scale are copied with their original ids.
                        sql = "SELECT * FROM scaleData WHERE idScale = " & dt.Rows(i).Item("idScale") & " ORDER BY idScaleData"

                        dt1 = db2.queryDatatable(sql, "")
                        If dt1.Rows.Count > 0 Then
                            For j = 0 To dt1.Rows.Count - 1
                                row1 = dt1.Rows(j)
                                sql = "INSERT INTO scaleData (idScaleData, idScale, idScaleParameter, Value, onlineValue) VALUES(" & row1("idScaleData") & ", " & row1("idScale") & ", " & row1("idScaleParameter") & ", '" & SqlText(row1("value")) & "', '" & SqlText(row1("onlineValue")) & "')"
                                db1.insertData(sql)
                                row1 = Nothing
                            Next
                        End If

                    Next
                End If
                db2.disconnect()
            Else
                db_Filename = old_db
                Connect_Database(db1)
                Exit Sub
            End If
        End If
        ' Child windows are closed only after saveLastWindows has stored them in the previous
        ' file. The windows saved in this file are then restored once the tree is rebuilt.
        Me.Text = "Scale Administrator.NET - [" & fn & "]"
        Dim form As Form
        For Each form In MdiChildren
            form.Close()
        Next
        Call FILL_TREEVIEW()
        Call Reorder_Last5(db_Filename)
        Call UpdateLAST5()
        Call openLastWindows(New System.EventArgs)

    End Sub


End Class
