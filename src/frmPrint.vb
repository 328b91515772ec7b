' Fills two checked lists with the scales and parameter groups from the database, and prints one
' grid for each chosen scale and group pair that has parameters. On load, Load_Scales fills the
' lists and the arrays scales and Groups, which map each list index to its database id. The OK
' handler walks the checked indices and queries each pair's parameter values. Each non-empty
' result becomes a DataGridView wrapped in printableDataGridView with its own subheader, and
' clsgridPrinter prints them all under a shared header and footer.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class frmPrint
    ''' <summary>
    ''' scales(i) holds the idscale of the ScaleList item at index i; it is filled in Load_Scales
    ''' and read in btnOK_Click.
    ''' </summary>
    Dim scales() As Integer
    ''' <summary>
    ''' Groups(i) holds the idscaleparametergroup of the Parametergrouplist item at index i.
    ''' </summary>
    Dim Groups() As Integer
    Dim con As New clsVariableConversation
    Dim _initPrinter As Boolean

    Private Sub frmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Load_Scales()

        'Set current page language
        translate_form(Me)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Checks every scale; Button2 unchecks them all.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer = 0
        For i = 0 To ScaleList.Items.Count - 1
            ScaleList.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer = 0
        For i = 0 To ScaleList.Items.Count - 1
            ScaleList.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Checks every parameter group; Button3 unchecks them all.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer = 0
        For i = 0 To Parametergrouplist.Items.Count - 1
            Parametergrouplist.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer = 0
        For i = 0 To Parametergrouplist.Items.Count - 1
            Parametergrouplist.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' The form closes and disposes itself afterwards, whether the print dialog was confirmed or
    ''' cancelled.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim _printersetting As New System.Drawing.Printing.PrinterSettings
        Dim pd As New PrintDialog
        Dim table As DataTable
        Dim sql As String
        Dim gridPrinter As New clsgridPrinter

        Dim header As TextItem
        Dim footer As TextItem
        Dim pageNumber As TextItem
        Dim s As Integer
        Dim g As Integer
        Dim gridprint As printableDataGridView
        Dim Grids As New List(Of DataGridView)



        ' The dialog starts from pageSetup's printer settings, and the user's choice is passed to
        ' gridPrinter before printing.
        pd.PrinterSettings = pageSetup.PrinterSettings

        pd.AllowSelection = False
        If pd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Centres the status form over this one: with Left 100, Width 400 and a status width
            ' of 200, its Left is 100 + 200 - 100 = 200.
            frmStatus.Left = Me.Left + Me.Width / 2 - frmStatus.Width / 2
            frmStatus.Top = Me.Top + Me.Height / 2 - frmStatus.Height / 2
            frmStatus.Show()

            ' One step per scale and group pair, for example 3 scales × 4 groups = 12; the value
            ' also advances for pairs that return no rows.
            frmStatus.ProgressBar1.Maximum = ScaleList.CheckedIndices.Count * Parametergrouplist.CheckedIndices.Count

            header = New TextItem
            header.Font = New Font("Verdana", 10, FontStyle.Underline, GraphicsUnit.Millimeter)
            header.Text = "SE ScaleAdmin.NET"
            header.Alignment = StringAlignment.Center
            gridPrinter.HeaderArea.TextItems.Add(header)

            footer = New TextItem
            footer.Font = New Font("Verdana", 4, FontStyle.Regular, GraphicsUnit.Millimeter)
            footer.Text = Now
            gridPrinter.FooterArea.TextItems.Add(footer)

            pageNumber = New TextItem
            pageNumber.Font = New Font("Verdana", 4, FontStyle.Regular, GraphicsUnit.Millimeter)
            pageNumber.Text = "Page"
            pageNumber.Alignment = StringAlignment.Far
            pageNumber.IsPageIndicator = True
            gridPrinter.FooterArea.TextItems.Add(pageNumber)

            ' s and g are positions in the lists, so scales(s) and Groups(g) give the matching
            ' database ids.
            For Each s In ScaleList.CheckedIndices
                For Each g In Parametergrouplist.CheckedIndices

                    frmStatus.ProgressBar1.Value += 1

                    ' Column order is fixed: Parameter, defaultvalue, value, Unit, idscaledata,
                    ' Groupname, Scalename, number. The hidden columns below rely on these
                    ' positions.
                    sql = "SELECT t.text AS 'Parameter', sp.defaultvalue, sd.value,  mu.unitname AS 'Unit', sd.idscaledata , sg.description as 'Groupname', s.description as 'Scalename',s.number " & _
                             " FROM scaleparameter AS sp, " & _
                             " scale AS s," & _
                             " measureunit AS mu," & _
                             " scaleparametergroup sg," & _
                             " text t LEFT JOIN scaledata AS sd ON(sd.idscale = s.idscale AND sd.idscaleparameter = sp.idscaleparameter)" & _
                             " WHERE s.idscale = " & scales(s) & _
                             " AND sp.idscaleparametergroup = " & Groups(g) & _
                             " AND sp.idscaletype = s.idscaletype" & _
                             " AND sp.idmeasureunit = mu.idmeasureunit AND sp.idscaleparametergroup = sg.idscaleparametergroup AND t.idScaleParameter = sp.idScaleParameter AND t.idlanguage = " & idLanguage & _
                             " ORDER BY sp.idscaleparameter"
                    table = db1.queryDatatable(sql, "")
                    ' Pairs with no parameters are skipped, so they produce no grid and no printed
                    ' section.
                    If table.Rows.Count > 0 Then
                        Grids.Add(New DataGridView)
                        Me.Controls.Add(Grids.Last)

                        ' Without the empty row for new entries, which would print as a blank last row.
                        Grids.Last.AllowUserToAddRows = False
                        Grids.Last.DataSource = table

                        ' Column 4 is idscaledata; columns 5 to 7 only feed the subheader, so just
                        ' the first four columns are printed.
                        Grids.Last.Columns.Item(4).Visible = False


                        Grids.Last.Columns.Item(5).Visible = False
                        Grids.Last.Columns.Item(6).Visible = False
                        Grids.Last.Columns.Item(7).Visible = False


                        gridprint = New printableDataGridView(Grids.Last)

                        Dim subheader As TextItem
                        subheader = New TextItem
                        subheader.Font = New Font("Verdana", 4, FontStyle.Regular, GraphicsUnit.Millimeter)
                        subheader.Text = table.Rows(0).Item("Scalename") & " [" & table.Rows(0).Item("number") & "] : " & table.Rows(0).Item("Groupname")

                        gridprint.HeaderArea.TextItems.Add(subheader)
                        gridPrinter.Grids.Add(gridprint)

                    End If


                Next
            Next

            gridPrinter.PrinterSettings = pd.PrinterSettings
            ' The status form is closed before Print starts.
            frmStatus.Close()
            ' Margins are in hundredths of an inch, so 50 gives a half-inch top margin.
            gridPrinter.DefaultPageSettings.Margins.Top = 50

            gridPrinter.Print()
        End If
        Me.Close()
        Me.Dispose()


    End Sub

    ''' <summary>
    ''' Both lists store their ids at the index that Items.Add returns, which keeps the arrays
    ''' aligned with the list positions.
    ''' </summary>
    Private Sub Load_Scales()
        'Loading all the scales into the scale list.
        Dim sql As String
        Dim table As DataTable
        sql = "SELECT description, number, idscale FROM scale ORDER BY number"
        table = db1.queryDatatable(sql, "")


        If table.Rows.Count > 0 Then

            ' ReDim with Count gives Count + 1 slots; the last slot is never filled.
            ReDim scales((table.Rows.Count))
            For i As Integer = 0 To table.Rows.Count - 1
                With table.Rows(i)
                    scales(ScaleList.Items.Add(.Item("description") & " [" & .Item("number") & "]")) = .Item("idScale")
                End With
            Next
        End If
        ' Items toggle on a single click instead of needing a select click first.
        ScaleList.CheckOnClick = True
        'Loading all the unique parameter groups.
        sql = "SELECT t.text as description, spg.idscaleparametergroup FROM scale AS s, scaleparameter AS sp, scaleparametergroup AS spg, text as t WHERE s.idscaletype = sp.idscaletype AND sp.idscaleparametergroup = spg.idscaleparametergroup AND t.idScaleParameterGroup = spg.idScaleParameterGroup AND t.idlanguage = " & idLanguage & " GROUP BY spg.description ORDER BY spg.idscaleparametergroup"
        table = db1.queryDatatable(sql, "")

        If table.Rows.Count > 0 Then
            ReDim Groups(table.Rows.Count)
            For i As Integer = 0 To table.Rows.Count - 1
                With table.Rows(i)
                    ' Every group starts checked, while the scales start unchecked.
                    Groups(Parametergrouplist.Items.Add(.Item("description"), True)) = .Item("idscaleparametergroup")

                End With

            Next
        End If
        Parametergrouplist.CheckOnClick = True

    End Sub


End Class
