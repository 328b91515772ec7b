Imports System.Drawing.Printing
Imports System.Drawing.Font

''' <summary>
''' Holds the rows and columns of a DataGridView chosen for printing, together with the fonts,
''' pens, brushes and header and footer lines used to draw them.
''' </summary>
Public Class printableDataGridView
    Private _orgGrid As DataGridView
    Private _PrintRange As PrintRangeEnum

    Public Sub New(ByVal grid As DataGridView)
        _orgGrid = grid
        _printRows = New List(Of DataGridViewRow)
        _printColumns = New List(Of DataGridViewColumn)
        PrintRange = PrintRangeEnum.printAll
        ' Fonts and heights follow the grid on the screen; the pens are the program's printer pens.
        _DataFont = grid.Font
        _ColumnHeaderFont = New Font(grid.Font, FontStyle.Bold)
        _RowHeight = grid.RowTemplate.Height
        _ColumnHeaderHeight = grid.ColumnHeadersHeight
        _RowLinePen = PRINTER_HORIZONTAL_PEN
        _ColumnLinePen = PRINTER_VERTICAL_PEN
        _OuterFramePen = PRINTER_OUTER_FRAME_PEN
        _ColumnHeaderFramePen = PRINTER_OUTER_FRAME_PEN
        _ColumnHeaderBackColor = Brushes.LightGray
        _AlternatingRowBackColor = Brushes.WhiteSmoke
        _HeaderArea = New HeaderFooterLine
        _FooterArea = New HeaderFooterLine
        _MinimumPrintBlockSize = 3
    End Sub

    ''' <summary>
    ''' Counts only the rows picked by PrintRange, which can be fewer than the rows of the grid.
    ''' </summary>
    Public ReadOnly Property RowCount As Integer
        Get
            Return _printRows.Count
        End Get
    End Property
    ''' <summary>
    ''' Specifies which cells will be drawn. 
    ''' <remarks>This properties can can be set to printAll to print the hole grid or can be set to printSelection to print only selected Rows or Columns of the grid.
    ''' if you select printSelection you have to make sure that the SelectionMode of the DataGridView you set as OrgGrid is set to fullRowSelect or fullColumnSelect</remarks>
    ''' </summary>
    Public Property PrintRange() As PrintRangeEnum
        Get
            Return _PrintRange
        End Get
        Set(ByVal value As PrintRangeEnum)
            ' Setting PrintRange rebuilds both lists from the grid, so the grid must already
            ' be assigned. Rows or columns added to the grid later are not printed until
            ' PrintRange is set again.
            _PrintRange = value
            _printRows.Clear()
            _printColumns.Clear()
            If value = PrintRangeEnum.printAll Then
                For i As Integer = 0 To _orgGrid.Rows.Count - 1
                    _printRows.Add(_orgGrid.Rows(i))
                Next
                For i As Integer = 0 To _orgGrid.Columns.Count - 1
                    _printColumns.Add(_orgGrid.Columns(i))
                Next
            Else
                ' With column selection every row is printed but only the selected columns;
                ' with row selection it is the other way round.
                If _orgGrid.SelectionMode = DataGridViewSelectionMode.FullColumnSelect Then
                    For i As Integer = 0 To _orgGrid.Columns.Count - 1
                        If _orgGrid.Columns(i).Selected Then
                            _printColumns.Add(_orgGrid.Columns(i))
                        End If
                    Next
                    For i As Integer = 0 To _orgGrid.Rows.Count - 1
                        _printRows.Add(_orgGrid.Rows(i))
                    Next
                ElseIf _orgGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
                    For i As Integer = 0 To _orgGrid.Rows.Count - 1
                        If _orgGrid.Rows(i).Selected Then
                            _printRows.Add(_orgGrid.Rows(i))
                        End If
                    Next
                    For i As Integer = 0 To _orgGrid.Columns.Count - 1
                        _printColumns.Add(_orgGrid.Columns(i))
                    Next
                Else
                    ' When this throws, both lists have already been cleared and PrintRange
                    ' already holds the new value.
                    Throw New NotSupportedException("Grid selection mode not supported. Use fullRowSelect or fullColumnSelect instead.")
                End If
            End If
        End Set
    End Property
    Private _MinimumPrintBlockSize As Integer
    ''' <summary>
    ''' The minimum number of rows printed together in one block, so you can avoid that the print continues on a new page after only 2 rows.
    ''' Example: MinimumPrintBlockSize = 20 means that no page will contain less then 20 rows.
    ''' </summary>
    Public Property MinimumPrintBlockSize As Integer
        Get
            Return _MinimumPrintBlockSize
        End Get
        Set(ByVal value As Integer)
            _MinimumPrintBlockSize = value
        End Set
    End Property
    Private _Position As PointF


    Public Property Position() As PointF
        Get
            Return _Position
        End Get
        Set(ByVal value As PointF)
            _Position = value
        End Set
    End Property
    Private _RowHeight As Single


    Public Property RowHeight() As Single
        Get
            Return _RowHeight
        End Get
        Set(ByVal value As Single)
            _RowHeight = value
        End Set
    End Property
    Private _ColumnHeaderHeight As Single
    Public Property ColumnHeaderHeight() As Single
        Get
            Return _ColumnHeaderHeight
        End Get
        Set(ByVal value As Single)
            _ColumnHeaderHeight = value
        End Set
    End Property
    Private _CurrentPrintRow As Integer
    ''' <summary>
    ''' The index of the first row witch will be printed
    ''' </summary>
    Public Property CurrentPrintRow() As Integer
        Get
            Return _CurrentPrintRow
        End Get
        Set(ByVal value As Integer)
            _CurrentPrintRow = value
        End Set
    End Property
    Private _printRowHeaders As Boolean
    Public Property PrintRowHeaders As Boolean
        Get
            Return _printRowHeaders
        End Get
        Set(ByVal value As Boolean)
            _printRowHeaders = value
        End Set
    End Property
    ''' <summary>
    ''' Filled only by the PrintRange setter. Rows and Columns return these same list objects,
    ''' so changes made through them alter what gets printed.
    ''' </summary>
    Private _printRows As List(Of DataGridViewRow)

    Private _printColumns As List(Of DataGridViewColumn)

    Private _DataFont As Font
    Public Property DataFont() As Font
        Get
            Return _DataFont
        End Get
        Set(ByVal value As Font)
            _DataFont = value
        End Set
    End Property
    Private _ColumnHeaderFont As Font
    Public Property ColumnHeaderFont() As Font
        Get
            Return _ColumnHeaderFont
        End Get
        Set(ByVal value As Font)
            _ColumnHeaderFont = value
        End Set
    End Property

    Private _RowLinePen As Pen
    Public Property RowLinePen() As Pen
        Get
            Return _RowLinePen
        End Get
        Set(ByVal value As Pen)
            _RowLinePen = value
        End Set
    End Property
    Private _ColumnLinePen As Pen
    Public Property ColumnLinePen() As Pen
        Get
            Return _ColumnLinePen
        End Get
        Set(ByVal value As Pen)
            _ColumnLinePen = value
        End Set
    End Property

    Private _OuterFramePen As Pen
    Public Property OuterFramePen() As Pen
        Get
            Return _OuterFramePen
        End Get
        Set(ByVal value As Pen)
            _OuterFramePen = value
        End Set
    End Property
    Private _ColumnHeaderFramePen As Pen
    Public Property ColumnHeaderFramePen() As Pen
        Get
            Return _ColumnHeaderFramePen
        End Get
        Set(ByVal value As Pen)
            _ColumnHeaderFramePen = value
        End Set
    End Property
    Private _ColumnHeaderBackColor As Brush
    Public Property ColumnHeaderBackColor() As Brush
        Get
            Return _ColumnHeaderBackColor
        End Get
        Set(ByVal value As Brush)
            _ColumnHeaderBackColor = value
        End Set
    End Property
    Private _AlternatingRowBackColor As Brush
    Public Property AlternatingRowBackColor() As Brush
        Get
            Return _AlternatingRowBackColor
        End Get
        Set(ByVal value As Brush)
            _AlternatingRowBackColor = value
        End Set
    End Property
    Private _HeaderArea As HeaderFooterLine

    ''' <summary>
    ''' Use the HeaderArea to add area containing some additional TextItems or lines.
    ''' <example>
    ''' For Example: This code adds a HeaderFooterLine containing some text and a BitmapItem.
    ''' <code>
    ''' 'Create the TextItems
    ''' Dim oText As TextItem = New TextItem("Company Name")
    ''' Dim oText2 As TextItem = New TextItem("Date: 05.12.2014")
    ''' 'Set the alignment to Far to arrange the item on the far side of the HeaderArea' 
    ''' oText2.Alignment = StringAlignment.Far
    ''' 'Create the BitmapItem
    ''' Dim oBitmap As BitmapItem = New BitmapItem(My.Resources.Logo)
    ''' 'Add both TextItems and the BitmapItem to a HeaderFooterLine)
    ''' Dim oHeaderLine As New HeaderFooterLine(oText)
    ''' 'Set the position of the BitmapItem to zero in the HeaderLine
    ''' oBitmap.Position = New PointF(0, 0)
    ''' oHeaderLine.Add(oBitmap)
    ''' oHeaderLine.Add(oText2)
    ''' 'Add the HeaderFooterLine to the printableDataGridView Object
    ''' Dim prnGrid As printableDataGridView = New printableDataGridView(Me.grdId, e.Graphics)
    ''' prnGrid.HeaderArea.Add(oHeaderLine)
    ''' </code>
    ''' </example>
    ''' </summary>
    Public Property HeaderArea() As HeaderFooterLine
        Get
            Return _HeaderArea
        End Get
        Set(ByVal value As HeaderFooterLine)
            _HeaderArea = value
        End Set
    End Property

    Private _FooterArea As HeaderFooterLine
    ''' <summary>
    ''' Use the FooterArea to add an area containing some additional TextItems or lines.
    ''' </summary>
    Public Property FooterArea() As HeaderFooterLine
        Get
            Return _FooterArea
        End Get
        Set(ByVal value As HeaderFooterLine)
            _FooterArea = value
        End Set
    End Property


    Public ReadOnly Property Rows As List(Of DataGridViewRow)
        Get
            Return _printRows
        End Get
    End Property
    Public ReadOnly Property Columns As List(Of DataGridViewColumn)
        Get
            Return _printColumns
        End Get
    End Property

    ''' <summary>
    ''' The width of all combined visible columns of the grid
    ''' </summary>
    Public ReadOnly Property GridWidht As Single
        Get
            ' Hidden columns are skipped, so the result can be smaller than the width of all
            ' columns. With no visible columns it is 0.
            Dim tmpWidth As Single

            For Each curColumn As DataGridViewColumn In Columns
                If curColumn.Visible Then
                    tmpWidth = tmpWidth + curColumn.Width
                End If
            Next

            Return tmpWidth
        End Get
    End Property
    Default Public ReadOnly Property item(ByVal columnIndex As Integer, ByVal rowIndex As Integer) As DataGridViewCell
        Get
            ' The indices refer to the print lists, not to the grid. In selection mode row 0
            ' is the first selected row, which need not be grid row 0, and column 0 the first
            ' selected column.
            Return Rows.Item(rowIndex).Cells(Columns.Item(columnIndex).Index)
        End Get
    End Property


    ''' <summary>
    ''' Use to get the size of the printed grid.
    ''' </summary>

    Public Function getPrintRect(ByRef g As Graphics) As SizeF
        ' HeaderArea, FooterArea and RowLinePen must all be assigned before this is called.
        Dim headerSize, footerSize, DataRectangle As SizeF

        DataRectangle = New SizeF
        headerSize = HeaderArea.getDrawingSize(g)
        footerSize = FooterArea.getDrawingSize(g)

        'Calculate the values for the rectangle from the header, the footer and the rows
        DataRectangle.Width = IIf(headerSize.Width > footerSize.Width, headerSize.Width, footerSize.Width)
        ' The height counts the header, the footer and the column header once each.
        DataRectangle.Height = headerSize.Height + footerSize.Height + ColumnHeaderHeight

        ' Only the printed rows are counted, as PrintRange picked them. Each row takes
        ' RowHeight plus one RowLinePen width. Example: 50 rows with RowHeight 18 and a pen
        ' width of 1 add 50 * 19 = 950.
        For Each curRow As DataGridViewRow In Rows
            DataRectangle.Height = DataRectangle.Height + (RowHeight + RowLinePen.Width)

        Next
        Return DataRectangle
    End Function
    Public Function getMinimumPrintSize(ByRef g As Graphics) As SizeF
        Dim headerSize, footerSize, DataRectangle As SizeF

        DataRectangle = New SizeF
        headerSize = HeaderArea.getDrawingSize(g)
        footerSize = FooterArea.getDrawingSize(g)

        'Calculate the values for the rectangle from the header and the minimum block of rows
        DataRectangle.Width = IIf(headerSize.Width > footerSize.Width, headerSize.Width, footerSize.Width)
        ' Unlike getPrintRect, the footer height is left out here.
        DataRectangle.Height = headerSize.Height + ColumnHeaderHeight

        ' Example: RowHeight 18, pen width 1 and MinimumPrintBlockSize 20 add 20 * 19 = 380. A
        ' MinimumPrintBlockSize of 0 adds no rows.
        DataRectangle.Height = DataRectangle.Height + (RowHeight + RowLinePen.Width) * MinimumPrintBlockSize

        Return DataRectangle
    End Function
    ''' <summary>
    ''' Draws at Position, across areaWidth, the HeaderArea, the column headers, the rows from
    ''' CurrentPrintRow on that fit into maxHeight (at least one) and the FooterArea, then moves
    ''' CurrentPrintRow past them. The columns are stretched to areaWidth in the ratio of their
    ''' widths. With draw False nothing is drawn, so the pages can be counted first.
    ''' Returns the height used.
    ''' </summary>
    Public Function DrawContent(ByRef g As Graphics, ByVal maxHeight As Single, ByVal currentPage As Integer, ByVal areaWidth As Single, ByVal draw As Boolean) As Single
        Dim headerSize As SizeF = HeaderArea.getDrawingSize(g)
        Dim footerSize As SizeF = FooterArea.getDrawingSize(g)
        Dim rowStep As Single = RowHeight + RowLinePen.Width
        Dim count As Integer = Math.Max(1, Int((maxHeight - headerSize.Height - footerSize.Height - ColumnHeaderHeight) / rowStep))
        count = Math.Min(count, RowCount - CurrentPrintRow)
        Dim tableHeight As Single = ColumnHeaderHeight + count * rowStep

        If draw Then
            Dim top As Single = Position.Y + headerSize.Height
            Dim rowHeaderWidth As Single = IIf(PrintRowHeaders, _orgGrid.RowHeadersWidth, 0)
            Dim scale As Single = areaWidth / (GridWidht + rowHeaderWidth)
            Dim sf As New StringFormat(StringFormatFlags.NoWrap)
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.EllipsisCharacter
            Dim x As Single
            Dim y As Single

            HeaderArea.DrawItems(g, Position, currentPage, areaWidth)

            g.FillRectangle(ColumnHeaderBackColor, Position.X, top, areaWidth, ColumnHeaderHeight)
            x = Position.X + rowHeaderWidth * scale
            For Each curColumn As DataGridViewColumn In Columns
                If curColumn.Visible Then
                    g.DrawString(curColumn.HeaderText, ColumnHeaderFont, Brushes.Black, New RectangleF(x + 2, top, curColumn.Width * scale - 4, ColumnHeaderHeight), sf)
                    x = x + curColumn.Width * scale
                End If
            Next

            For r As Integer = CurrentPrintRow To CurrentPrintRow + count - 1
                y = top + ColumnHeaderHeight + (r - CurrentPrintRow) * rowStep
                If r Mod 2 = 1 Then
                    g.FillRectangle(AlternatingRowBackColor, Position.X, y, areaWidth, RowHeight)
                End If
                If PrintRowHeaders Then
                    g.DrawString(Convert.ToString(Rows(r).HeaderCell.FormattedValue), DataFont, Brushes.Black, New RectangleF(Position.X + 2, y, rowHeaderWidth * scale - 4, RowHeight), sf)
                End If
                x = Position.X + rowHeaderWidth * scale
                For Each curColumn As DataGridViewColumn In Columns
                    If curColumn.Visible Then
                        g.DrawString(Convert.ToString(item(Columns.IndexOf(curColumn), r).FormattedValue), DataFont, Brushes.Black, New RectangleF(x + 2, y, curColumn.Width * scale - 4, RowHeight), sf)
                        x = x + curColumn.Width * scale
                    End If
                Next
                g.DrawLine(RowLinePen, Position.X, y + RowHeight + RowLinePen.Width / 2, Position.X + areaWidth, y + RowHeight + RowLinePen.Width / 2)
            Next

            ' The lines between the columns, then the frames over them.
            x = Position.X + rowHeaderWidth * scale
            If PrintRowHeaders Then
                g.DrawLine(ColumnLinePen, x, top, x, top + tableHeight)
            End If
            For Each curColumn As DataGridViewColumn In Columns
                If curColumn.Visible Then
                    x = x + curColumn.Width * scale
                    g.DrawLine(ColumnLinePen, x, top, x, top + tableHeight)
                End If
            Next
            g.DrawRectangle(ColumnHeaderFramePen, Position.X, top, areaWidth, ColumnHeaderHeight)
            g.DrawRectangle(OuterFramePen, Position.X, top, areaWidth, tableHeight)

            FooterArea.DrawItems(g, New PointF(Position.X, top + tableHeight), currentPage, areaWidth)
        End If

        CurrentPrintRow = CurrentPrintRow + count
        Return headerSize.Height + tableHeight + footerSize.Height
    End Function
    ''' <summary>
    ''' Defines which lines will be drawn around the cell. To combine several modes use the Or-Operator like
    ''' dgv.CellBorderDrawingMode = CellBorderDrawingModeEnum.outerFrame Or CellBorderDrawingModeEnum.headerFrame
    ''' </summary>
    Public Enum CellBorderDrawingModeEnum
        ''' <summary>
        ''' Each value is a single bit, so modes can be combined with Or and tested with And.
        ''' </summary>
        outerFrame = &H1
        headerFrame = &H2
        lineBetweenRows = &H4
        lineBetweenColumnn = &H8
    End Enum
    ''' <summary>
    ''' Defines the range of the grid which should be printed.
    ''' </summary>
    Public Enum PrintRangeEnum
        printAll = &H1
        printSelection = &H2
    End Enum
End Class
