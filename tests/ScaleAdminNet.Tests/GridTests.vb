''' <summary>
''' Opens frmGrid the way frmMain's ShowNewForm does, on a working file with two scales saved the
''' way frmScaleFinder's OK saves them.
''' </summary>
Public Class GridTests
    Private Function AddScale(ByVal idscaletype As Integer, ByVal number As Integer) As Integer
        Dim idscale As Integer = db1.insertData("INSERT INTO scale (idscaletype, description, number, serialno, ipaddress, netMask, Gateway) VALUES(" & idscaletype & ",'NAME', '" & number & "', '1000" & number & "', '127.0.0.1', '255.255.255.0', '0.0.0.0')")
        db1.insertData("INSERT INTO scaledata (idscale, idscaleparameter, value, onlinevalue) Select " & idscale & ",idscaleparameter, defaultvalue,defaultvalue FROM scaleparameter Where idscaletype = " & idscaletype)
        Return idscale
    End Function

    Private Function Open(ByVal tag As String) As frmGrid
        Dim main As frmMain = ShowMain()
        Dim f As New frmGrid
        f.MdiParent = main
        f.Text = "NAME [1]"
        f.Tag = tag
        f.Show()
        Return f
    End Function

    Private Function Column(ByVal f As frmGrid, ByVal name As String) As String()
        Return f.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToArray
    End Function

    ''' <summary>Types text into a value cell as a user does.</summary>
    Private Sub Edit(ByVal f As frmGrid, ByVal row As Integer, ByVal text As String)
        f.Grid.CurrentCell = f.Grid.Rows(row).Cells("Value")
        f.Grid.BeginEdit(True)
        f.Grid.EditingControl.Text = text
        f.Grid.EndEdit()
    End Sub

    <Fact>
    Public Sub Grid_ShowsEditsSavesAndReloadsTheValuesOfOneGroup()
        idLanguage = 1
        NewWorkingFile()
        Dim first As Integer = AddScale(1, 1)
        Dim second As Integer = AddScale(2, 2)
        Dim f As frmGrid = Open(second & ";1")
        Assert.Equal({"Capacity", "Scale interval", "Filter time", "Filter level", "Automatic zero"}, Column(f, "Parameter"))
        Assert.Equal({"kg", "g", "ms", "", ""}, Column(f, "Unit"))
        Assert.Equal({"3000", "0.5", "200", "4", "1"}, Column(f, "DefaultValue"))
        Assert.Equal({"3000", "0.5", "200", "4", "1"}, Column(f, "Value"))

        Edit(f, 0, "6000")
        ' An emptied cell holds DBNull under .NET ("" under Mono).
        f.Grid.Rows(1).Cells("Value").Value = DBNull.Value
        f.Close()
        ' The file is opened again, as frmMain's OpenFile does.
        Connect_Database(db1)
        f = Open(second & ";1")
        Assert.Equal({"6000", "", "200", "4", "1"}, Column(f, "Value"))
        ' The emptied value is stored as an empty text, not NULL; the other scale keeps its values.
        Assert.Equal("", db1.queryScalar("SELECT value FROM scaledata WHERE idscale = " & second & " AND idscaleparameter = 12"))
        Assert.Equal("3000", db1.queryScalar("SELECT value FROM scaledata WHERE idscale = " & first & " AND idscaleparameter = 1"))

        ' A download writes scaledata and then frmMain sets mustRefresh.
        db1.insertData("UPDATE scaledata SET value = '7000' WHERE idscale = " & second & " AND idscaleparameter = 11")
        f.mustRefresh = True
        Assert.True(WaitFor(Function() Column(f, "Value")(0) = "7000"))
        Assert.False(f.mustRefresh)
        f.Close()
    End Sub

    <Fact>
    Public Sub Grid_ShowsNamesAndCaptionsInTheCurrentLanguage()
        NewWorkingFile()
        Dim idscale As Integer = AddScale(1, 1)
        idLanguage = 2
        Try
            Dim f As frmGrid = Open(idscale & ";2")
            Assert.Equal({"Baudrate", "Busadresse", "Protokoll", "Echo"}, Column(f, "Parameter"))
            Assert.Equal("Wert", f.Grid.Columns("Value").HeaderText)
            f.Close()
        Finally
            idLanguage = 1
        End Try
    End Sub
End Class
