' Starts the application and holds the state every form shares: the database connection, the
' loaded texts, the print pens and the list of five recently opened entries. Main connects to the
' database file beside the executable, reads parameters 1 and 3, loads the texts, and stops if
' another copy runs in the same session. Otherwise it shows the splash form and then the main
' form. Translation looks up each control's text by form and control name, and inserts the current
' text when no entry exists. Because of that insert, the text table fills itself as forms are
' opened. db must be connected before any lookup, Load_Texte or Reorder_Last5 runs.
Imports System.Drawing.Printing

Module mdlMain

    Public Telbevel As Boolean
    Public scalenumber As Integer
    Public db As clsDBconnector
    Public db1 As clsDBconnector
    Public db2 As clsDBconnector
    ''' <summary>
    ''' Only the first character of the current culture's decimal separator is kept. MakeKomma and
    ''' NullToZero turn both "." and "," into this character.
    ''' </summary>
    Private NumberSeparator As Char = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator.Substring(0, 1)
    Public PRINTER_OUTER_FRAME_PEN As New Pen(Color.Black, 2)
    Public PRINTER_HORIZONTAL_PEN As New Pen(Color.Black, 1)
    Public PRINTER_VERTICAL_PEN As New Pen(Color.Black, 0.1)
    Public idLanguage As Integer
    Public texte() As String
    Public pageSetup As New PageSettings
    Public db_Filename As String
    ''' <summary>
    ''' This declares six slots (0 to 5), but Reorder_Last5 uses only indices 0 to 4. Those five are
    ''' stored as parameters 4 to 8.
    ''' </summary>
    Public LAST_OPEN(5) As String
    Public dbVersion As Single
    Public LockMWS As Boolean = False

    Public Sub Main()
        'als erstens immer den DB-Pfad finden und die DB verbinden
        Application.EnableVisualStyles()
        db_Filename = Application.StartupPath & "\ScaleAdmin.odb"
        ' db is passed ByRef, so Connect_Database assigns the module field itself. Every query
        ' below depends on that.
        Connect_Database(db)


        Dim query As String = "SELECT Value FROM Parameter Where idParameter = 1"
        Dim dts As DataTable = db.queryDatatable(query, "")
        If dts.Rows.Count > 0 Then
            ' Only the value "1" turns Telbevel on. A missing row or any other value leaves it
            ' False.
            If dts.Rows(0)("Value") = "1" Then
                Telbevel = True
            End If

        End If

        query = "SELECT Value FROM Parameter WHERE idParameter = 3"
        dts = db.queryDatatable(query, "")
        If dts.Rows.Count > 0 Then
            ' If parameter 3 is missing, idLanguage stays 0, and Load_Texte then queries language
            ' 0.
            idLanguage = dts.Rows(0)("Value")
        End If

        ' The texts must be loaded before the instance check, because its message uses texte(37).
        Call Load_Texte()

        Dim ps() As System.Diagnostics.Process
        Dim p As System.Diagnostics.Process
        ps = System.Diagnostics.Process.GetProcesses()
        For Each p In ps
            ' Only processes in the same session count, so other logged-on users can each run
            ' their own copy. A process that has ended since GetProcesses is skipped.
            Try
                If p.ProcessName.ToLower = "scaleadmin.net" And p.SessionId = Process.GetCurrentProcess.SessionId Then
                    If Not p.Id = Process.GetCurrentProcess().Id Then
                        MsgBox(texte(37))
                        Try
                            AppActivate(p.Id)

                        Catch

                        End Try
                        ' This exits before any Application.Run, so the second copy only shows the
                        ' message and tries to bring the first copy to the front.
                        Exit Sub
                    End If
                End If
            Catch

            End Try
        Next

        ' Parameter 1 set to "1" turns Telbevel on, which skips the splash screen.
        If Telbevel = False Then
            frmAboutNew.autoclose = True
            frmAboutNew.StartPosition = FormStartPosition.CenterScreen
            ' Application.Run returns when the splash form closes. The main form then runs in its
            ' own message loop.
            Application.Run(frmAboutNew)

        End If
        Application.Run(frmMain)

    End Sub


    ''' <summary>
    ''' Fills texte() with the texts of idLanguage. Sub Main and the language switch call it.
    ''' </summary>
    Public Sub Load_Texte()
        Dim query As String = "SELECT * FROM text WHERE textnumber > 0 AND idLanguage = " & idLanguage & " ORDER BY textnumber"
        Dim dts As DataTable = db.queryDatatable(query, "")
        If dts.Rows.Count > 0 Then
            For i As Integer = 0 To dts.Rows.Count - 1
                ' texte is filled from index 1: row i goes to slot i+1, so texte(37) is the 37th
                ' row in textnumber order. Each ReDim sets the length to the row count, so a
                ' reload with fewer rows trims the array. With no rows at all, texte keeps its
                ' previous contents.
                ReDim Preserve texte(i + 1)
                texte(i + 1) = dts.Rows(i)("Text")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Maps a datatype id to a byte length. For example, 3 gives 2 and 6 gives 255, while any
    ''' unlisted id gives 0.
    ''' </summary>
    Public Function Get_Datatype_Lenght(ByVal iddatatype As Integer) As Integer


        Select Case iddatatype

            Case 1 'Bool
                Return 1
            Case 2 'Byte
                Return 1
            Case 3 'Integer
                Return 2
            Case 4 'Float
                Return 4
            Case 5 'DateTime
                Return 4
            Case 6 'String
                Return 255
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Disconnects any existing connector first, then replaces the caller's variable with a new one
    ''' on db_Filename. Returns True once connected; a failed connect is thrown to the caller.
    ''' </summary>
    Public Function Connect_Database(ByRef database As clsDBconnector) As Boolean
        If database IsNot Nothing Then

            database.disconnect()
        End If

        database = New clsDBconnector("", db_Filename)
        Try

            database.connect()

            Return True

        Catch ex As Exception

            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Loops until Now passes the target time, calling DoEvents on each pass so the UI keeps
    ''' handling messages. Event handlers can therefore run inside this wait, and the wait uses CPU
    ''' the whole time.
    ''' </summary>
    Public Sub Wait(ByVal PMillseconds As Integer)
        Dim tmLast As Date
        Dim tmThis As Date
        Dim boolDone As Boolean

        tmLast = Now
        tmLast = tmLast.AddMilliseconds(PMillseconds)
        boolDone = False

        Do While boolDone = False
            tmThis = Now
            If tmThis > tmLast Then
                boolDone = True
            End If
            Application.DoEvents()
        Loop
        tmThis = Nothing
        tmLast = Nothing
    End Sub


    ''' <summary>
    ''' Both "." and "," become the local separator, so on a comma culture "3.5" becomes "3,5". A
    ''' string that has both marks ends up with two separators.
    ''' </summary>
    Public Function MakeKomma(ByVal str As String) As String
        Dim sstr As String

        sstr = Replace(str, ".", NumberSeparator)
        sstr = Replace(sstr, ",", NumberSeparator)

        Return sstr

    End Function
    ''' <summary>
    ''' Visits only the form's direct children, so controls inside panels or group boxes are not
    ''' translated. The match is on the lowercased type name, so a subclass with another name falls
    ''' through. Tree views and status strips match but are left unchanged.
    ''' </summary>
    Public Sub translate_form(ByVal o As Windows.Forms.Form)
        Dim ct As Control
        For Each ct In o.Controls
            Select Case ct.GetType.Name.ToLower
                Case "treeview"

                Case "toolstrip"
                    For Each item As ToolStripItem In CType(ct, ToolStrip).Items
                        item.Text = mdlMain.GetSetText(o.Name, item.Name, item.Text)
                        item.ToolTipText = item.Text
                    Next

                Case "menustrip"
                    ' Only top-level menu items and one level of their drop-downs are translated.
                    For Each item As ToolStripMenuItem In CType(ct, MenuStrip).Items
                        item.Text = mdlMain.GetSetText(o.Name, item.Name, item.Text)


                        For Each subi As ToolStripItem In item.DropDownItems
                            If Not TypeOf subi Is ToolStripSeparator Then
                                subi.Text = mdlMain.GetSetText(o.Name, subi.Name, subi.Text)
                            End If
                        Next
                    Next

                Case "statusstrip"

                Case "textbox"
                    ct.Text = GetSetText(o.Name, ct.Name, ct.Text)
                Case "label"
                    ct.Text = GetSetText(o.Name, ct.Name, ct.Text)
                Case "button"
                    ct.Text = GetSetText(o.Name, ct.Name, ct.Text)
                Case "checkedlistbox"
                    ct.Text = GetSetText(o.Name, ct.Name, ct.Text)
                Case "datagridview"
                    For Each dgvc As DataGridViewColumn In CType(ct, DataGridView).Columns
                        dgvc.HeaderText = GetSetColumn(o.Name, ct.Name, dgvc.Name, dgvc.HeaderText)
                    Next
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Doubling single quotes lets a value sit inside a quoted SQL literal. Numeric values such as
    ''' idLanguage are concatenated without quotes.
    ''' </summary>
    Private Function SqlEscape(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Matches the uppercased form and control names for the current language and returns the first
    ''' row. With no match, it inserts the given text and returns it unchanged, so the next call
    ''' finds that row.
    ''' </summary>
    Public Function GetSetText(ByVal formName As String, ByVal ControlName As String, ByVal Text As String) As String
        Dim query As String
        query = "SELECT text FROM text WHERE formname = '" & SqlEscape(formName.ToUpper) & "' AND controlname = '" & SqlEscape(ControlName.ToUpper) & "' AND idlanguage = " & idLanguage
        Dim dta As DataTable = db.queryDatatable(query, "")
        If dta.Rows.Count > 0 Then

            Return dta.Rows(0)("TEXT")
        Else
            query = "INSERT INTO text (idLanguage, FormName, ControlName, Text) VALUES(" & idLanguage & ", '" & SqlEscape(formName.ToUpper) & "', '" & SqlEscape(ControlName.ToUpper) & "', '" & SqlEscape(Text) & "')"
            db.insertData(query)
            Return Text
        End If


    End Function

    Public Function GetSetColumn(ByVal formName As String, ByVal ControlName As String, ByVal columnname As String, ByVal Text As String) As String
        Dim query As String
        ' The column name is not uppercased, unlike the form and control names. Whether it matches
        ' depends on how the database compares strings.
        query = "SELECT text FROM text WHERE formname = '" & SqlEscape(formName.ToUpper) & "' AND controlname = '" & SqlEscape(ControlName.ToUpper) & "' AND ColumnName = '" & SqlEscape(columnname) & "' AND idlanguage = " & idLanguage
        Dim dta As DataTable = db.queryDatatable(query, "")
        If dta.Rows.Count > 0 Then

            Return dta.Rows(0)("TEXT")
        Else
            query = "INSERT INTO text (idLanguage, FormName, ControlName, ColumnName, Text) VALUES(" & idLanguage & ", '" & SqlEscape(formName.ToUpper) & "', '" & SqlEscape(ControlName.ToUpper) & "', '" & SqlEscape(columnname) & "', '" & SqlEscape(Text) & "')"
            db.insertData(query)
            Return Text
        End If


    End Function

    ''' <summary>
    ''' Moves Last to the front of the recent list. From A,B,C,D,E, opening C finds index 2 and
    ''' gives C,A,B,D,E. A new entry shifts everything down, so E drops off. With duplicates, the
    ''' last matching index wins because the loop never exits early.
    ''' </summary>
    Public Sub Reorder_Last5(ByVal Last As String)
        Dim tmp As String
        Dim found As Integer = -1
        Dim query As String

        For i As Integer = 0 To 4
            If LAST_OPEN(i) = Last Then
                found = i

            End If

        Next
        If found > -1 Then
            tmp = LAST_OPEN(found)
            For i As Integer = found To 1 Step -1
                LAST_OPEN(i) = LAST_OPEN(i - 1)

            Next

            LAST_OPEN(0) = tmp

        Else

            For i As Integer = 4 To 1 Step -1
                LAST_OPEN(i) = LAST_OPEN(i - 1)


            Next
            LAST_OPEN(0) = Last

        End If
        For i As Integer = 0 To 4
            ' All five slots are written on every call, into parameters 4 to 8.
            query = "UPDATE parameter SET VALUE = '" & SqlEscape(LAST_OPEN(i)) & "' WHERE idParameter = " & i + 4
            db.insertData(query)
        Next

    End Sub

    ''' <summary>
    ''' DBNull returns the text "0". An empty non-numeric string returns 0, and any other
    ''' non-numeric value comes back unchanged. A numeric value returns as text with "." and ","
    ''' both replaced by the local separator.
    ''' </summary>
    Public Function NullToZero(ByVal VALU) As Object
        Dim VALU_value As Object
        VALU_value = Replace(IIf(IsDBNull(VALU), 0, VALU), ".", NumberSeparator)
        VALU_value = Replace(VALU_value, ",", NumberSeparator)
        If Not IsNumeric(VALU) And Not IsDBNull(VALU) Then
            If VALU = String.Empty Then
                VALU_value = 0
            Else
                VALU_value = VALU
            End If
        End If

        NullToZero = VALU_value
    End Function


End Module
