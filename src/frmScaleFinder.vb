' Discovers networked scales over UDP and lets the user build the list of configured scales, which
' is then saved to the scale and scaledata tables. On load, a socket is bound, the allowed type
' identifiers are read, and the existing scales are put into Grid before FindScales fills FindGrid
' with answering devices that are not yet configured. cmdAdd and cmdRemove move rows between the
' two grids. cmdOK turns Grid into deletes, inserts and updates, using column 7 (idscale, "0" for
' new rows) to tell stored scales from new ones.
Imports System
Imports System.Threading
Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Public Class frmScaleFinder
    ''' <summary>
    ''' Requests are sent to port 8001 at the address held in the Parameter table, read once when
    ''' the form is created.
    ''' </summary>
    Dim srg As New IPEndPoint(System.Net.IPAddress.Parse(db.queryScalar("SELECT Value FROM Parameter WHERE idParameter = 10")), 8001)
    ''' <summary>
    ''' Replies are received on port 8001 of every local interface.
    ''' </summary>
    Dim clnt As New IPEndPoint(System.Net.IPAddress.Any, 8001)
    Dim ep As EndPoint
    Dim sck As Socket
    ''' <summary>
    ''' Identifier prefixes used both to filter discovered devices and to resolve idscaletype when
    ''' saving.
    ''' </summary>
    Dim Allowed_Scaletypes As New List(Of String)

#Region "Form Events"
    Private Sub frmScaleFinder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any failure while creating or binding the socket closes the form before any grid is
            ' filled.
            sck = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            sck.EnableBroadcast = True
            sck.ReceiveTimeout = 5000
            sck.ReceiveBufferSize = 500000
            sck.MulticastLoopback = True
            sck.ExclusiveAddressUse = False
            ep = clnt
            sck.Bind(ep)
        Catch ex As Exception
            Me.Close()
            Exit Sub
        End Try

        'Allowed Scaletypes Collection
        Dim sql As String = "SELECT identifier FROM scaletype"
        Dim dt As DataTable = db1.queryDatatable(sql, "")

        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                Me.Allowed_Scaletypes.Add(CStr(dt.Rows(i).Item(0)))
            Next
        End If

        translate_form(Me)

        ' AddExisting must run first, because FindScales skips serials already present in Grid
        ' column 2.
        AddExisting()
        FindScales()
    End Sub

    Private Sub frmScaleFinder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases port 8001 so that the form can be opened again.
        sck.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        FindScales()
    End Sub
#End Region

#Region "Buttonevents"
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        For Each row As DataGridViewRow In FindGrid.SelectedRows
            ' The number follows the current row count, e.g. 3 rows in Grid give number 4.
            scalenumber = Grid.Rows.Count + 1
            With row.Cells
                ' Description "NAME" is a placeholder, and idscale "0" marks the row for insertion
                ' in cmdOK.
                Grid.Rows.Add(New Object() {"NAME", scalenumber, .Item(0).Value, .Item(1).Value, .Item(2).Value, .Item(3).Value, .Item(4).Value, "0"})
            End With
            FindGrid.Rows.Remove(row)
        Next
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim result As MsgBoxResult = MsgBox(texte(4), MsgBoxStyle.YesNo)

        If result = MsgBoxResult.Yes Then
            For Each row As DataGridViewRow In Grid.SelectedRows
                With row.Cells
                    ' Columns 2 to 6 map back to FindGrid's serial, IP, netmask, gateway and type.
                    ' The idscale is dropped, so cmdOK deletes the stored scale.
                    FindGrid.Rows.Add(New Object() {.Item(2).Value, .Item(3).Value, .Item(4).Value, .Item(5).Value, .Item(6).Value})
                End With
                Grid.Rows.Remove(row)
            Next
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'Remove removed Scales
        Dim selection As String = ""
        For Each row As DataGridViewRow In Grid.Rows
            If row.Cells(7).Value <> "0" Then
                ' Collects every idscale still in Grid. Rows not collected here are deleted below.
                selection &= "AND NOT idscale = " & row.Cells(7).Value & " "
            End If
        Next

        Dim sql As String

        If selection <> String.Empty Then
            ' Mid from position 4 with length minus 4 drops the leading "AND" and the trailing
            ' space. For example, "AND NOT idscale = 3 " becomes " NOT idscale = 3".
            sql = "DELETE FROM scale WHERE " & Mid(selection, 4, selection.Length - 4)
            db1.insertData(sql)
            sql = "DELETE FROM scaledata WHERE " & Mid(selection, 4, selection.Length - 4)
            db1.insertData(sql)
        Else
            ' When no stored scale remains in Grid, all scales and their data are deleted.
            sql = "DELETE FROM scale"
            db1.insertData(sql)
            sql = "DELETE FROM scaledata"
            db1.insertData(sql)
        End If

        'Now add the rest
        Dim idscaletype As Integer
        For Each row As DataGridViewRow In Grid.Rows
            Dim cell As DataGridViewCellCollection = row.Cells
            If cell(7).Value = "0" Then
                'Add
                'get idScaletype; a type that no allowed type matches gives 0, not the last row's
                idscaletype = 0
                For Each styp As String In Me.Allowed_Scaletypes
                    ' Prefix match against the type column. If several identifiers match, the last
                    ' one in Allowed_Scaletypes wins.
                    If styp = Mid(CStr(cell(6).Value), 1, styp.Length) Then
                        sql = "SELECT idscaletype FROM scaletype WHERE identifier = '" & styp & "'"
                        idscaletype = CInt(db1.queryScalar(sql))
                    End If
                Next
                sql = "INSERT INTO scale (idscaletype, description, number, serialno, ipaddress, netMask, Gateway)" & _
                " VALUES(" & idscaletype & ",'" & SqlText(cell(0).Value) & "', '" & SqlText(cell(1).Value) & "', '" & SqlText(cell(2).Value) & "', '" & SqlText(cell(3).Value) & "', '" & SqlText(cell(4).Value) & "', '" & SqlText(cell(5).Value) & "')"

                ' The value returned by insertData is used as the new idscale for the scaledata
                ' rows.
                Dim idscale As Integer = db1.insertData(sql)

                ' Each new scale gets one scaledata row per parameter of its type, with value and
                ' onlinevalue both set to the default.
                sql = "INSERT INTO scaledata (idscale, idscaleparameter, value, onlinevalue) Select " & CStr(idscale) & ",idscaleparameter, defaultvalue,defaultvalue" & _
                " FROM scaleparameter Where idscaletype = " & idscaletype

                db1.insertData(sql)
            Else
                ' Stored scales keep every column except the description, which is the only one
                ' written back.
                sql = "UPDATE scale SET description = '" & SqlText(cell(0).Value) & "' WHERE idScale = " & cell(7).Value

                db1.insertData(sql)
            End If
        Next
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "SupportSubs"
    Private Sub FindScales()
        Me.Cursor = Cursors.WaitCursor

        Try
            'view all available devices  
            FindGrid.Rows.Clear()
            Dim input() As Byte = New Byte() {48, 32, 49, 32, 0}
            ' Only the first four bytes of input are sent.
            sck.SendTo(input, 0, 4, SocketFlags.None, srg)
            ' The pause gives devices time to answer before Available is polled.
            Threading.Thread.Sleep(100)
            Dim read As Integer
            Dim bufferRead(1024) As Byte
            Dim tmr As Integer
            Dim s1 As String 'for Tests only
            Dim s2 As String 'for Tests only
            Dim lastserial As String = ""

            Dim serialpart As String
            Dim hddip As String
            Dim hddnetmask As String
            Dim hddgateway As String
            Dim hddtype As String

            ' The loop ends as soon as no datagram is waiting after a 100 ms pause.
            Do While sck.Available <> 0
                read = sck.Receive(bufferRead)
                ' Replies are parsed at fixed offsets: bytes 0-4 serial, 8-23 IP, 24-39 netmask,
                ' 40-55 gateway and 56-71 type, with spaces stripped from IP and type.
                If read > 4 Then
                    s1 = Encoding.ASCII.GetString(bufferRead, 0, read)
                    s2 = Encoding.ASCII.GetString(bufferRead, 0, 5)

                    serialpart = Encoding.ASCII.GetString(bufferRead, 5, 3)
                    hddip = Replace(Encoding.ASCII.GetString(bufferRead, 8, 16), " ", "")
                    hddnetmask = Encoding.ASCII.GetString(bufferRead, 24, 16)
                    hddgateway = Encoding.ASCII.GetString(bufferRead, 40, 16)
                    hddtype = Replace(Encoding.ASCII.GetString(bufferRead, 56, 16), " ", "")

                    ' Only consecutive replies with the same serial are skipped. A serial seen
                    ' earlier but not just before is checked again against the grids below.
                    If s2 <> lastserial Then
                        lastserial = s2
                        tmr += 1
                        For Each typ As String In Me.Allowed_Scaletypes
                            Dim addok As Boolean = False
                            ' A device is listed only when its type starts with an allowed
                            ' identifier and its serial is in neither FindGrid nor Grid.
                            If typ = Mid(hddtype, 1, typ.Length) Then
                                For Each row As DataGridViewRow In FindGrid.Rows
                                    If row.Cells(0).Value = s2 Then
                                        addok = True
                                    End If
                                Next

                                'Check if Scale is already configured
                                For Each row As DataGridViewRow In Grid.Rows
                                    If row.Cells(2).Value = s2 Then
                                        addok = True
                                    End If
                                Next

                                If addok = False Then
                                    FindGrid.Rows.Add(s2, hddip, hddnetmask, hddgateway, hddtype)
                                End If
                            End If
                        Next
                        ' A fresh zeroed buffer keeps bytes from a longer earlier reply out of the
                        ' next parse.
                        bufferRead = New Byte(1024) {}
                    End If
                End If
                Thread.Sleep(100)
            Loop
        Catch ex As Exception
            ' Errors, including a receive timeout, are shown to the user, and the cursor is
            ' restored in Finally.
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    'Adds scales from Data base
    Private Sub AddExisting()
        Dim sql As String = "SELECT * FROM SCALE ORDER BY idscale"
        Dim dt As DataTable = db1.queryDatatable(sql, "")

        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Rows are added in idscale order, and column 7 gets the stored idscale, so cmdOK
                ' treats them as existing scales.
                With dt.Rows(i)
                    ' The type column holds the type's identifier, as for found scales, so that a
                    ' removed scale that is added back finds its type again.
                    Grid.Rows.Add(.Item("description"), .Item("number"), .Item("serialno"), .Item("ipaddress"), .Item("NetMask"), .Item("Gateway"), db1.queryParameters("SELECT identifier FROM scaletype WHERE idscaletype = @p0", .Item("idscaletype")).Rows(0).Item(0), .Item("idscale"))
                End With
            Next
        End If
    End Sub

    'Makes a value safe for use inside a quoted SQL string
    Private Function SqlText(ByVal value As Object) As String
        ' Doubling each quote keeps the value inside its quoted SQL literal. A null value becomes
        ' an empty string.
        Return Replace(Convert.ToString(value), "'", "''")
    End Function
#End Region
End Class
