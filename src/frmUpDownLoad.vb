' Lets the user pick scales and parameter groups and then, depending on the form's Tag, do one of
' three things: read each group's parameter block from the scale's device into the scaledata table
' (1), write the stored values back to the device (2), or list where device and stored values
' differ (3). Load_Scales fills two checked lists and maps each list index to its database id in
' scales and Groups. btnOK_Click walks every checked scale–group pair and passes the ids to
' Download, Upload or Compare. All three query the group's parameters ordered by offset and derive
' one contiguous address range from the first and last row. They convert between raw bytes and
' values scaled by each parameter's multiplicator through clsVariableConversation, and Compare
' collects differences in the shared table g, which btnOK_Click shows per scale in a frmDiff
' window.
Imports System.ComponentModel

Public Class frmUpDownLoad
    ''' <summary>
    ''' Map a checked-list index to its idScale and idScaleParameterGroup. Load_Scales stores each
    ''' id at the index Items.Add returns, so positions match the lists. Both stay Nothing when
    ''' their query returns no rows.
    ''' </summary>
    Dim scales() As Int32, Groups() As Int32
    Dim con As New clsVariableConversation()
    ''' <summary>
    ''' Difference rows for the scale being compared: Compare appends to it, and btnOK_Click
    ''' replaces it with a fresh four-column table before each scale.
    ''' </summary>
    Dim g As New DataTable
    ''' <summary>
    ''' Display names set during comparison; if a lookup finds no row they keep the value from the
    ''' previous scale or group.
    ''' </summary>
    Dim scalename As String
    Dim groupname As String
    Private Sub frmUpDownLoad_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the LockMWS flag that btnOK_Click sets, so the flag is reset however the form is
        ' closed.
        LockMWS = False

        Me.Dispose()
    End Sub
    Private Sub frmUpDownLoad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Tag selects the mode: 1 download, 2 upload, anything else gets the third caption;
        ' btnOK_Click acts only on 1, 2 and 3.
        Select Case Me.Tag
            Case 1
                Me.Text = texte(13)
            Case 2
                Me.Text = texte(14)
            Case Else
                Me.Text = texte(18)
        End Select

        translate_form(Me)

        Load_Scales()
    End Sub
    Private Sub Load_Scales()
        Dim qu As String = "SELECT description, number, idscale FROM scale ORDER BY number", data As DataTable
        Dim i As Int32
        data = db1.queryDatatable(qu, "")
        If data.Rows.Count > 0 Then
            ' ReDim n gives n+1 elements, e.g. 5 rows give indices 0 to 5, enough for every index
            ' Items.Add can return here.
            ReDim scales(data.Rows.Count)
            For i = 0 To (data.Rows.Count - 1)
                With data.Rows(i)
                    ' Items.Add returns the new item's index, so the id lands at the same position
                    ' as its caption, e.g. the first scale added gets index 0 and its idScale goes
                    ' into scales(0).
                    scales(ScaleList.Items.Add(.Item("description") & " [" & .Item("number") & "]", False)) = .Item("idScale")
                End With
            Next
        End If

        ScaleList.CheckOnClick = True
        ' Collects the parameter groups used by the scale types of existing scales, captioned in
        ' the current language; GROUP BY description collapses the duplicate rows the join
        ' produces.
        qu = "SELECT t.text as description, spg.idscaleparametergroup" & _
                " FROM scale AS s, scaleparameter AS sp, scaleparametergroup AS spg, text as t" & _
                " WHERE s.idscaletype = sp.idscaletype" & _
                " AND sp.idscaleparametergroup = spg.idscaleparametergroup" & _
                " AND t.idScaleParameterGroup = spg.idScaleParameterGroup" & _
                " AND t.idlanguage = " & idLanguage & _
                " GROUP BY spg.description" & _
                " ORDER BY spg.idscaleparametergroup"
        data = db1.queryDatatable(qu, "")
        If data.Rows.Count > 0 Then
            ReDim Groups(data.Rows.Count)
            For i = 0 To (data.Rows.Count - 1)
                With data.Rows(i)
                    Groups(Parametergrouplist.Items.Add(.Item("description"), False)) = .Item("idscaleparametergroup")
                End With
            Next
        End If
        Parametergrouplist.CheckOnClick = True

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Checks every scale.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Int32
        For i = 0 To (ScaleList.Items.Count - 1)
            ScaleList.SetItemChecked(i, True)
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every scale.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Int32
        For i = 0 To (ScaleList.Items.Count - 1)
            ScaleList.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Checks every parameter group.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Int32
        For i = 0 To (Parametergrouplist.Items.Count - 1)
            Parametergrouplist.SetItemChecked(i, True)
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every parameter group.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Int32
        For i = 0 To (Parametergrouplist.Items.Count - 1)
            Parametergrouplist.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim failed As Boolean
        Dim notset As Boolean = True
        Dim scale As Int32, parametergroup As Int32
        ' Set before any device access; the FormClosing handler clears it when Me.Close() runs at
        ' the end of this method.
        LockMWS = True
        ' Centres the status window over this form.
        frmStatus.Left = Me.Left + (Me.Width / 2) - (frmStatus.Width / 2)
        frmStatus.Top = Me.Top + (Me.Height / 2) - (frmStatus.Height / 2)
        frmStatus.Show()
        ' One step per checked scale–group pair, e.g. 3 scales × 2 groups gives 6; if either list
        ' has nothing checked the maximum is 0 and the loops below never run.
        frmStatus.ProgressBar1.Maximum = (ScaleList.CheckedIndices.Count * Parametergrouplist.CheckedIndices.Count)
        Progress.Maximum = (ScaleList.CheckedIndices.Count * Parametergrouplist.CheckedIndices.Count)
        Select Case Me.Tag
            Case 1 'download
                ' CheckedIndices yields list positions, which scales() and Groups() translate into
                ' database ids.
                For Each scale In ScaleList.CheckedIndices
                    For Each parametergroup In Parametergrouplist.CheckedIndices
                        ' Records that at least one pair was processed; the result message appears
                        ' only when this has flipped.
                        notset = False

                        ' Exactly one increment per pair, so Value reaches Maximum at the last
                        ' pair without passing it.
                        Progress.Value += 1
                        frmStatus.ProgressBar1.Value = Progress.Value
                        ' A failure does not stop the loop; the remaining pairs are still
                        ' downloaded and only the final message reports it.
                        If Not Download(scales(scale), Groups(parametergroup)) Then failed = True


                    Next
                Next
                frmStatus.Close()
                If Not notset Then
                    If failed Then
                        MsgBox(texte(8), MsgBoxStyle.Critical)
                    Else
                        MsgBox(texte(9), MsgBoxStyle.Information)
                    End If
                End If
            Case 2 'upload
                For Each scale In ScaleList.CheckedIndices
                    For Each parametergroup In Parametergrouplist.CheckedIndices
                        notset = False
                        ' Keeps Value from exceeding Maximum, which a ProgressBar rejects with an
                        ' exception.
                        If Progress.Maximum > Progress.Value Then
                            Progress.Value += 1
                        End If

                        frmStatus.ProgressBar1.Value = Progress.Value
                        ' As in download, a failed pair is only recorded and the remaining pairs
                        ' are still sent.
                        If Not Upload(scales(scale), Groups(parametergroup)) Then failed = True

                    Next
                Next
                frmStatus.Close()
                If Not notset Then
                    If failed Then
                        MsgBox(texte(10), MsgBoxStyle.Critical)
                    Else
                        MsgBox(texte(11), MsgBoxStyle.Information)
                    End If
                End If
            Case 3 'compare
                ' count sums the difference rows over all compared scales, deciding whether the
                ' "no differences" message is shown.
                Dim count As Int32 = 0, ds As frmDiff, temp As DataTable, i As Int32
                For Each scale In ScaleList.CheckedIndices
                    ' Reads the scale caption again for the frmDiff title.
                    temp = db1.queryDatatable("Select description, number FROM scale WHERE idScale = " & scales(scale), "")
                    If temp.Rows.Count > 0 Then
                        scalename = temp.Rows(0).Item("description") & " [" & temp.Rows(0).Item("number") & "]"
                    End If
                    ' A new table per scale, so each frmDiff window keeps its own rows while the
                    ' next scale is compared.
                    g.Dispose()
                    g = New DataTable
                    ' Columns in the order Compare fills them: group name, parameter text, stored
                    ' value, device value.
                    g.Columns.Add(texte(21))
                    g.Columns.Add(texte(22))
                    g.Columns.Add(texte(24))
                    g.Columns.Add(texte(23))
                    For Each parametergroup In Parametergrouplist.CheckedIndices
                        notset = False

                        temp = db1.queryDatatable("Select text FROM text WHERE idScaleParametergroup = " & Groups(parametergroup) & " AND idLanguage = " & idLanguage, "")
                        If temp.Rows.Count > 0 Then
                            groupname = temp.Rows(0).Item("text")
                        End If

                        ' The status bar is set before the increment, so it trails Progress by one
                        ' step.
                        frmStatus.ProgressBar1.Value = Progress.Value
                        Progress.Value += 1
                        ' A device read failure ends the comparison: Exit For leaves the group
                        ' loop here, and the check after the loop leaves the scale loop, so no
                        ' window opens for the failing scale.
                        If Not Compare(scales(scale), Groups(parametergroup)) Then
                            failed = True
                            Exit For
                        End If
                    Next
                    If failed Then Exit For
                    count += g.Rows.Count
                    If g.Rows.Count > 0 Then
                        ' Opens one MDI child per scale that has differences, titled with the
                        ' scale name and its number of rows.
                        ds = New frmDiff
                        ds.MdiParent = frmMain
                        frmMain.m_ChildFormNumber += 1
                        ds.Text = scalename & ": " & g.Rows.Count & " " & texte(25)
                        ds.Grid.DataSource = g
                        ds.Show()
                    End If

                Next
                frmStatus.Close()
                If Not notset Then
                    If failed Then
                        MsgBox(texte(20), MsgBoxStyle.Critical)
                    Else
                        ' A message appears only when no checked pair produced a difference;
                        ' otherwise the opened windows are the result.
                        If count = 0 Then
                            MsgBox(texte(19), MsgBoxStyle.Information)
                        End If
                    End If
                End If

        End Select
        ' Closing runs frmUpDownLoad_FormClosing, which clears LockMWS.
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Reads one group's parameter block for a scale from the device and stores each decoded value
    ''' in scaledata. Returns True when the scale's type has no parameters in the group or the block
    ''' was read, and False when Get_Data returns Nothing.
    ''' </summary>
    Private Function Download(ByVal idscale As Int32, ByVal idparametergroup As Int32) As Boolean

        Dim address As Int32, mws() As Byte, data As DataTable, lenght As Int32, com As String, i As Int32, value As Single, offset As Int32

        ' Ordering by offset makes the first row the start of the block and the last row its end.
        Dim qu As String = "SELECT sp.address, sp.offset, sp.bitoffset, sp.iddatatype, sp.multiplicator, sp.idscaleparameter" _
                                    & " FROM scaleparameter AS sp, scale AS s" _
                                    & " WHERE s.idscale = " & idscale _
                                    & " AND sp.idscaleparametergroup = " & idparametergroup _
                                    & " AND sp.idscaletype= s.idscaletype ORDER BY offset"
        data = db1.queryDatatable(qu, "")

        With data
            If .Rows.Count > 0 Then
                ' Example: Address 100 with Offset 4 gives start 102, since Offset / 2 is
                ' converted to Int32 on assignment. If the last row has Address 100, Offset 10 and
                ' Get_Datatype_Lenght returns 4, the length is 100 + 10 + 4 − 102 = 12.
                address = .Rows(0).Item("Address") + (.Rows(0).Item("Offset") / 2)
                lenght = (.Rows(.Rows.Count - 1).Item("Address") + .Rows(.Rows.Count - 1).Item("Offset") + Get_Datatype_Lenght(.Rows(.Rows.Count - 1).Item("iddatatype"))) - address
            Else
                ' A group without parameters for this scale type counts as success, so the caller
                ' records no failure.
                Return True
            End If
        End With

        ' One read covers every parameter of the group; Nothing is treated as a failed read.
        mws = frmMain.mws(idscale).Get_Data(address, lenght)
        If mws IsNot Nothing Then
            For i = 0 To (data.Rows.Count - 1)
                With data
                    ' Positions in mws are relative to the first row's offset, because the buffer
                    ' starts at that parameter.
                    offset = .Rows(i).Item("offset") - .Rows(0).Item("offset")
                    ' Raw numbers are multiplied by this factor before storing; bits are stored
                    ' unscaled.
                    value = .Rows(i).Item("multiplicator")
                    Select Case .Rows(i).Item("iddatatype")
                        Case 1 'Bit
                            qu = "UPDATE scaledata SET value = '" & con.toBit(mws, offset, .Rows(i).Item("bitoffset")) & "' WHERE idscaleparameter = " & .Rows(i).Item("idscaleparameter") & " AND idscale = " & idscale
                        Case 2 'byte
                            qu = "UPDATE scaledata SET value = '" & con.toByte(mws, offset) * value & "' WHERE idscaleparameter = " & .Rows(i).Item("idscaleparameter") & " AND idscale = " & idscale
                        Case 3 'int
                            qu = "UPDATE scaledata SET value = '" & (con.toInt(mws, offset)) * value & "' WHERE idscaleparameter = " & .Rows(i).Item("idscaleparameter") & " AND idscale = " & idscale
                        Case 4 'long
                            qu = "UPDATE scaledata SET value = '" & (con.toLong(mws, offset)) * value & "' WHERE idscaleparameter = " & .Rows(i).Item("idscaleparameter") & " AND idscale = " & idscale
                        Case 5 'single
                            qu = "UPDATE scaledata SET value = '" & con.toSingle(mws, offset) * value & "' WHERE idscaleparameter = " & .Rows(i).Item("idscaleparameter") & " AND idscale = " & idscale
                    End Select
                End With
                ' Each parameter gets its own UPDATE, so only existing scaledata rows for this
                ' scale are changed.
                db1.insertData(qu)
            Next
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' The reverse of Download: packs the group's stored values into one byte buffer and sends it
    ''' to the device in a single call. Returns True for a group without matching rows, otherwise
    ''' whatever Send_DATA returns.
    ''' </summary>
    Private Function Upload(ByVal idscale As Int32, ByVal idparametergroup As Int32) As Boolean

        Dim address As Int32, mws() As Byte, data As DataTable, lenght As Int32, com As String, i As Int32, offset As Int32, value As Object

        ' Joining scaledata limits the rows to parameters that have a stored entry for this scale,
        ' and the address range is derived from the first and last of those rows.
        Dim qu As String = "SELECT sd.value, sp.address, sp.offset, sp.bitoffset, sp.iddatatype, sp.multiplicator, sp.idscaleparameter" _
                                    & " FROM scaleparameter AS sp, scale AS s, scaledata sd" _
                                    & " WHERE s.idscale = " & idscale _
                                    & " AND sp.idscaleparametergroup = " & idparametergroup _
                                    & " AND sp.idscaletype= s.idscaletype " _
                                    & " AND sd.idscale = s.idscale AND sd.idscaleparameter = sp.idscaleparameter ORDER BY offset"
        data = db1.queryDatatable(qu, "")
        If data.Rows.Count > 0 Then
            With data
                address = .Rows(0).Item("Address") + (.Rows(0).Item("Offset") / 2)
                lenght = (.Rows(.Rows.Count - 1).Item("Address") + .Rows(.Rows.Count - 1).Item("Offset") + Get_Datatype_Lenght(.Rows(.Rows.Count - 1).Item("iddatatype"))) - address
                ' A buffer of exactly lenght bytes, indices 0 to lenght − 1, filled at each
                ' parameter's relative offset.
                ReDim mws(lenght - 1)
            End With

            For i = 0 To (data.Rows.Count - 1)
                With data.Rows(i)
                    offset = .Item("offset") - data.Rows(0).Item("offset")
                    value = NullToZero(.Item("value"))


                    Select Case .Item("iddatatype")
                        Case 1 'Bit
                            con.bittobytes(CBool(value), .Item("bitoffset"), offset, mws)
                        Case 2 'byte
                            ' Dividing by the multiplicator undoes Download's scaling, e.g. stored
                            ' 12.5 with multiplicator 0.5 gives 25; a quotient outside the target
                            ' type's range makes CByte, CInt or CLng throw OverflowException.
                            con.bytetobytes(CByte(value / .Item("multiplicator")), offset, mws)
                        Case 3 'int
                            con.inttobytes(CInt(value / .Item("multiplicator")), offset, mws)
                        Case 4 'long
                            con.Longtobytes(CLng(value / .Item("multiplicator")), offset, mws)
                        Case 5 'single
                            con.Singletobytes(CSng(value / .Item("multiplicator")), offset, mws)
                        Case 6 'double
                    End Select
                End With
            Next
            ' Sends the whole block starting at the same address that Download reads from.
            Return frmMain.mws(idscale).Send_DATA(address, mws)
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Reads the same block as Download, but instead of storing it, adds a row to g for each
    ''' parameter whose device value differs from the stored one. Returns False only when Get_Data
    ''' returns Nothing; a group without rows counts as success and adds nothing.
    ''' </summary>
    Private Function Compare(ByVal idscale As Int32, ByVal idparametergroup As Int32) As Boolean

        Dim address As Int32, mws() As Byte, data As DataTable, lenght As Int32, com As String, i As Int32, value As Single, offset As Int32, b As Boolean, b1 As Single, int As Single, lng As Single, sng As Single
        ' Also joins text in the current language, so each difference row carries a readable
        ' parameter name.
        Dim qu As String = "SELECT t.text, sp.address, sp.OFFSET, sp.bitoffset, sp.iddatatype, sp.multiplicator, sp.idscaleparameter, sd.value" _
                        & " FROM scaleparameter AS sp, scale AS s, scaledata AS sd, text AS t" _
                        & " WHERE s.idscale = " & idscale _
                        & " AND SP.IDSCALEPARAMETERGROUP = " & idparametergroup _
                        & " AND SP.IDSCALETYPE = S.IDSCALETYPE" _
                        & " AND sd.idscaleparameter = sp.idscaleparameter AND sd.idScale = s.idScale AND t.idScaleParameter = sp.idScaleParameter AND t.idLanguage = " & idLanguage _
                        & " ORDER BY OFFSET"

        data = db1.queryDatatable(qu, "")

        With data
            If .Rows.Count > 0 Then
                address = .Rows(0).Item("Address") + (.Rows(0).Item("Offset") / 2)
                lenght = (.Rows(.Rows.Count - 1).Item("Address") + .Rows(.Rows.Count - 1).Item("Offset") + Get_Datatype_Lenght(.Rows(.Rows.Count - 1).Item("iddatatype"))) - address

            Else
                Return True
            End If
        End With

        mws = frmMain.mws(idscale).Get_Data(address, lenght)
        If mws IsNot Nothing Then
            For i = 0 To (data.Rows.Count - 1)
                With data.Rows(i)
                    offset = .Item("offset") - data.Rows(0).Item("offset")
                    ' Scaled the same way as in Download, so the product matches what Download
                    ' would have stored.
                    value = .Item("multiplicator")
                    Select Case .Item("iddatatype")
                        Case 1 'Bit
                            b = con.toBit(mws, offset, .Item("bitoffset"))
                            ' Bits are compared unscaled; the row holds the stored value as found
                            ' and the Boolean read from the device.
                            If NullToZero(.Item("Value")) <> b Then
                                g.Rows.Add(groupname, .Item("Text"), .Item("Value"), b)
                            End If
                        Case 2 'byte
                            b1 = con.toByte(mws, offset) * value
                            ' The stored value is converted to Single before comparing, since
                            ' Download writes the scaled product into the value column as text.
                            If CSng(NullToZero(.Item("Value"))) <> b1 Then
                                g.Rows.Add(groupname, .Item("Text"), .Item("Value"), b1)
                            End If
                        Case 3 'int
                            int = (con.toInt(mws, offset)) * value
                            If CSng(NullToZero(.Item("Value"))) <> int Then
                                g.Rows.Add(groupname, .Item("Text"), .Item("Value"), int)
                            End If
                        Case 4 'long
                            lng = (con.toLong(mws, offset)) * value
                            If CSng(NullToZero(.Item("Value"))) <> lng Then
                                g.Rows.Add(groupname, .Item("Text"), .Item("Value"), lng)
                            End If
                        Case 5 'single
                            sng = con.toSingle(mws, offset) * value
                            If CSng(NullToZero(.Item("Value"))) <> sng Then
                                g.Rows.Add(groupname, .Item("Text"), .Item("Value"), sng)
                            End If
                    End Select
                End With
            Next
            Return True
        Else
            Return False
        End If

    End Function
End Class
