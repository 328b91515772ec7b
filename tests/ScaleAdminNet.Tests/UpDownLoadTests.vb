Imports System.Reflection

''' <summary>
''' Download, Upload and Compare of frmUpDownLoad against the scale stand-in (stubs/scales.sh start):
''' scale 1 (SE) at 10.77.0.11, scale 2 (Z1) at 10.77.0.12, and scale 3 at 10.77.0.13, where no
''' scale answers.
''' </summary>
Public Class UpDownLoadTests
    Private ReadOnly Property Main As frmMain
        Get
            Return Global.ScaleAdmin.Net.My.MyProject.Forms.frmMain
        End Get
    End Property

    Private Function NewDialog() As frmUpDownLoad
        idLanguage = 1
        NewWorkingFile()
        ' These are three scales. The third has no scale answering at its address, so the jobs for
        ' scale 3 are expected to return False.
        db1.insertData("INSERT INTO scale (idscaletype, description, number, serialno, ipaddress, netMask, Gateway) VALUES " &
                       "(1, 'A', 1, '10001', '10.77.0.11', '255.255.255.0', '10.77.0.1'), (2, 'B', 2, '10002', '10.77.0.12', '255.255.255.0', '10.77.0.1'), " &
                       "(1, 'C', 3, '10003', '10.77.0.13', '255.255.255.0', '10.77.0.1')")
        ' Each scale gets one scaledata row per parameter of its type, with value and onlinevalue
        ' both set to the default.
        db1.insertData("INSERT INTO scaledata (idscale, idscaleparameter, value, onlinevalue) SELECT s.idscale, sp.idscaleparameter, sp.defaultvalue, sp.defaultvalue FROM scale AS s, scaleparameter AS sp WHERE sp.idscaletype = s.idscaletype")
        ' Filling the tree creates Main.mws entries for the scales. The wait covers only scales 1
        ' and 2, because scale 3 never comes online.
        Main.FILL_TREEVIEW()
        Assert.True(WaitFor(Function() Main.mws(1).ONLINE And Main.mws(2).ONLINE))
        Return New frmUpDownLoad
    End Function

    Private Function Run(ByVal f As frmUpDownLoad, ByVal job As String, ByVal idscale As Integer, ByVal group As Integer) As Boolean
        ' Upload, Download and Compare are private, so they are called through reflection with
        ' (idscale, group). The Boolean result is passed straight back.
        Return GetType(frmUpDownLoad).GetMethod(job, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {idscale, group})
    End Function

    Private Sub SetValue(ByVal idscale As Integer, ByVal idparameter As Integer, ByVal value As String)
        db1.insertData("UPDATE scaledata SET value = '" & value & "' WHERE idscale = " & idscale & " AND idscaleparameter = " & idparameter)
    End Sub

    <Fact>
    Public Sub Upload_WritesTheStoredValuesIntoTheRegisters()
        Dim f As frmUpDownLoad = NewDialog()
        ' Index i maps values to parameters 11 to 19 in order.
        For Each v In {"1500.5", "0.5", "-2", "200", "0", "19200", "5", "3", "1"}.Select(Function(x, i) New With {.Id = 11 + i, .Value = x})
            SetValue(2, v.Id, v.Value)
        Next
        Assert.True(Run(f, "Upload", 2, 1) And Run(f, "Upload", 2, 2))
        ' Singles and longs go low word first, each word high byte first; the bit sits in byte 11.
        Assert.Equal(New Byte() {&H90, 0, &H44, &HBB, 0, 0, &H3F, 0, &HFF, &HFE, 200, 0}, Main.mws(2).Get_Data(100, 12))
        ' Long 19200 is 00004B00 in hex, which gives 4B 00 00 00. It is followed by 00 05, then 03
        ' and 01.
        Assert.Equal(New Byte() {&H4B, 0, 0, 0, 0, 5, 3, 1}, Main.mws(2).Get_Data(200, 8))
        Assert.False(Run(f, "Upload", 3, 1))
        ' Bits written in order move on to the next byte after bit 7, as toBit does when reading.
        Dim bits(1) As Byte, index As Integer = 0
        For bit As Integer = 0 To 8
            ' Nine set bits fill the first byte with 255 and then set bit 0 of the second byte.
            Call New clsVariableConversation().bittobytes(True, bit Mod 8, index, bits)
        Next
        Assert.Equal(New Byte() {255, 1}, bits)
    End Sub

    <Fact>
    Public Sub Download_BringsTheScaleValuesBackIntoScaledata()
        Dim f As frmUpDownLoad = NewDialog()
        ' Low word first, 00 00 40 20 reads back as single 2.5 and 00 00 3E 80 as 0.25. 01 2C is
        ' 300, 07 is 7, and 01 is the bit True.
        Assert.True(Main.mws(1).Send_DATA(100, New Byte() {0, 0, &H40, &H20, 0, 0, &H3E, &H80, 1, &H2C, 7, 1}))
        For id As Integer = 1 To 5
            ' Setting the stored values to 9 first shows that Download replaced them.
            SetValue(1, id, "9")
        Next
        Assert.True(Run(f, "Download", 1, 1))
        Dim values As DataTable = db1.queryDatatable("SELECT value FROM scaledata WHERE idscale = 1 AND idscaleparameter <= 5 ORDER BY idscaleparameter", "")
        Assert.Equal({"2.5", "0.25", "300", "7", "True"}, values.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.False(Run(f, "Download", 3, 1))
    End Sub

    <Fact>
    Public Sub Compare_ListsEachDifferenceInAWindowPerScale()
        Dim f As frmUpDownLoad = NewDialog()
        For Each s As Integer In {1, 2}
            ' After uploading the defaults, the registers of both scales match scaledata.
            Assert.True(Run(f, "Upload", s, 1) And Run(f, "Upload", s, 2))
        Next
        ' No difference leaves the table empty (the dialog then shows texte(19)).
        Assert.True(Run(f, "Compare", 1, 1) And Run(f, "Compare", 2, 2))
        Assert.False(Run(f, "Compare", 3, 1))
        ' Only these two values now differ, so each window holds one row: group, parameter, stored
        ' value, then the scale's value.
        SetValue(1, 3, "250")
        SetValue(2, 19, "1")
        ' As the toolbar's Compare runs it, with both scales and all groups checked.
        f.Tag = 3
        f.Show()
        f.ScaleList.SetItemChecked(0, True)
        f.ScaleList.SetItemChecked(1, True)
        f.Button4.PerformClick()
        f.btnOK.PerformClick()
        Dim diffs = Main.MdiChildren.OfType(Of frmDiff).Select(Function(d) CType(d.Grid.DataSource, DataTable)).ToList()
        Assert.Equal(2, diffs.Count)
        Assert.Equal({"Weighing", "Filter time", "250", "200"}, diffs(0).Rows(0).ItemArray.Select(Function(o) CStr(o)))
        Assert.Equal({"Interface", "Echo", "1", "False"}, diffs(1).Rows(0).ItemArray.Select(Function(o) CStr(o)))
        Assert.Equal(2, diffs(0).Rows.Count + diffs(1).Rows.Count)
    End Sub
End Class
