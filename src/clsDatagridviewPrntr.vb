' Prints a list of printableDataGridView grids as one document, with a header and a footer line on
' every page. clsgridPrinter derives from PrintDocument, and OnBeginPrint resets its counters. The
' first OnPrintPage runs LayoutPage without drawing to count the pages, then rewinds. Every
' OnPrintPage draws one page with LayoutPage and raises ProgressChanged, carrying the grid index,
' the grids' CurrentPrintRow values and the page number from page to page. HeaderFooterLine
' measures and draws the text, line and bitmap items of a header or footer.
Imports System.Drawing.Printing

Public Class clsgridPrinter
    Inherits PrintDocument
    Event ProgressChanged(sender As Object, e As GridPrinterProgressChangedEventArgs)
    ''' <summary>
    ''' Set by OnBeginPrint and cleared by the first OnPrintPage, which then does the page count.
    ''' </summary>
    Private _initPrinter As Boolean
    Private _SingleGridPerPage As Boolean
    ''' <summary>
    ''' Index in Grids of the grid the next page starts or continues with.
    ''' </summary>
    Private _CurrentGridIndex As Int32
    ''' <summary>
    ''' Height already used on the current page, in points, including GridDistance after each placed
    ''' grid.
    ''' </summary>
    Private _CurrentGridHeight As Single

    Private _HeaderArea As HeaderFooterLine
    Private _FooterArea As HeaderFooterLine

    Private _Grids As List(Of printableDataGridView)

    Private _GridDistance As Single

    Private _CurrentPage As Int32
    Private _OverallPages As Int32
    Private _DataRectangle As RectangleF
    ''' <summary>
    ''' The printer margins converted to points once per print job.
    ''' </summary>
    Private _marginBounds As RectangleF
    Sub New()
        MyBase.New()
        _CurrentGridIndex = 0

        _HeaderArea = New HeaderFooterLine()
        _FooterArea = New HeaderFooterLine()
        _Grids = New List(Of printableDataGridView)()

        _GridDistance = 10
        _CurrentPage = 1
        _OverallPages = 0

    End Sub

    Public Property SingleGridPerPage() As Boolean

        Get
            Return _SingleGridPerPage
        End Get
        Set(value As Boolean)
            _SingleGridPerPage = value
        End Set
    End Property

    Public Property HeaderArea() As HeaderFooterLine
        Get
            Return _HeaderArea
        End Get
        Set(value As HeaderFooterLine)
            _HeaderArea = value

        End Set
    End Property

    Public Property FooterArea() As HeaderFooterLine
        Get
            Return _FooterArea

        End Get
        Set(value As HeaderFooterLine)
            _FooterArea = value
        End Set
    End Property

    Public Property Grids() As List(Of printableDataGridView)
        Get
            Return _Grids

        End Get
        Set(value As List(Of printableDataGridView))
            _Grids = value
        End Set
    End Property

    Public Property GridDistance() As Single

        Get
            Return _GridDistance

        End Get

        Set(value As Single)
            _GridDistance = value
        End Set
    End Property

    Public ReadOnly Property CurrentPage() As Int32

        Get
            Return _CurrentPage

        End Get
    End Property

    Public ReadOnly Property OverallPages() As Int32

        Get
            Return _OverallPages

        End Get

    End Property


    ''' <summary>
    ''' Rewinds the grid index, the page number and every grid's CurrentPrintRow, so the document
    ''' can be printed again from the start.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)

        MyBase.OnBeginPrint(e)

        _initPrinter = True
        _CurrentGridIndex = 0

        _CurrentPage = 1

        For Each gridout As printableDataGridView In Grids
            gridout.CurrentPrintRow = 0
        Next
    End Sub

    ''' <summary>
    ''' On the first page the pages are counted by laying them all out without drawing; then each
    ''' page is drawn and ProgressChanged tells which page of how many is done.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        ' The page is drawn in points, as Mono's printer graphics place text in points whatever
        ' the PageUnit; the margins come in hundredths of an inch (1 = 0.72 points).
        e.Graphics.PageUnit = GraphicsUnit.Point

        If _initPrinter Then
            _initPrinter = False
            ' Example: a margin width of 650 hundredths of an inch becomes 650 * 0.72 = 468
            ' points.
            _marginBounds = New RectangleF(e.MarginBounds.X * 0.72F, e.MarginBounds.Y * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
            ' Each True from LayoutPage means one more page follows, so three pages give True,
            ' True, False and a count of 3.
            _OverallPages = 1
            Do While LayoutPage(e.Graphics, False)
                _OverallPages = _OverallPages + 1
            Loop
            ' The counting pass moved the grid index and the grids' rows forward, so both are
            ' rewound before the first page is drawn.
            _CurrentGridIndex = 0
            For Each gridout As printableDataGridView In Grids
                gridout.CurrentPrintRow = 0
            Next
        End If

        e.HasMorePages = LayoutPage(e.Graphics, True)
        ' Integer percent: page 2 of 3 reports 2 * 100 \ 3 = 66.
        RaiseEvent ProgressChanged(Me, New GridPrinterProgressChangedEventArgs(_CurrentPage * 100 \ _OverallPages, _CurrentPage, _OverallPages))
        ' _CurrentPage counts up only while more pages follow, so after the last page it equals
        ' the page count.
        If e.HasMorePages Then
            _CurrentPage = _CurrentPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Lays out one page: the header at the top of the margins, the footer at their bottom, and
    ''' between them (the data rectangle) the grids one below the other, GridDistance apart, from
    ''' the current grid on. A grid that has not begun goes to the next page when its minimum block
    ''' does not fit (or always, with SingleGridPerPage, unless it is the first on the page); a
    ''' grid that does not fit continues on the next page. Returns True while rows are left.
    ''' </summary>
    Private Function LayoutPage(ByRef g As Graphics, ByVal draw As Boolean) As Boolean
        Dim headerSize As SizeF = HeaderArea.getDrawingSize(g)
        Dim footerSize As SizeF = FooterArea.getDrawingSize(g)
        Dim grid As printableDataGridView

        ' The data rectangle is the margin box minus the header and footer heights. A 700-point
        ' margin height with a 30-point header and a 20-point footer leaves 650 points, starting
        ' 30 points below the top margin.
        _DataRectangle = New RectangleF(_marginBounds.X, _marginBounds.Y + headerSize.Height, _marginBounds.Width, _marginBounds.Height - headerSize.Height - footerSize.Height)
        If draw Then
            HeaderArea.DrawItems(g, _marginBounds.Location, _CurrentPage, _marginBounds.Width)
            ' The footer begins where the data rectangle ends, so it fills the bottom of the
            ' margin box.
            FooterArea.DrawItems(g, New PointF(_marginBounds.X, _DataRectangle.Bottom), _CurrentPage, _marginBounds.Width)
        End If

        _CurrentGridHeight = 0
        Do While _CurrentGridIndex < Grids.Count
            grid = Grids(_CurrentGridIndex)
            ' The _CurrentGridHeight > 0 test means the first grid on a page is placed even when
            ' its minimum block does not fit, so no page ends without placing a grid.
            If _CurrentGridHeight > 0 AndAlso (SingleGridPerPage OrElse _CurrentGridHeight + grid.getMinimumPrintSize(g).Height > _DataRectangle.Height) Then
                Return True
            End If
            grid.Position = New PointF(_DataRectangle.X, _DataRectangle.Y + _CurrentGridHeight)
            ' DrawContent gets the height still free on the page and the draw flag; the height it
            ' returns, plus GridDistance, moves the next grid down.
            _CurrentGridHeight = _CurrentGridHeight + grid.DrawContent(g, _DataRectangle.Height - _CurrentGridHeight, _CurrentPage, _DataRectangle.Width, draw) + GridDistance
            ' Rows left in this grid mean it continues at the top of the next page, and the index
            ' stays on it.
            If grid.CurrentPrintRow < grid.RowCount Then
                Return True
            End If
            _CurrentGridIndex = _CurrentGridIndex + 1
        Loop
        Return False
    End Function


End Class

Public Class HeaderFooterLine

    Private _TextItems As New List(Of TextItem)()

    Private _BitmapItems As New List(Of BitmapItem)()

    Private _LineItems As New List(Of LineItem)()

    Public Property TextItems() As List(Of TextItem)

        Get
            Return _TextItems

        End Get

        Set(value As List(Of TextItem))
            _TextItems = value
        End Set
    End Property

    Public Property BitmapItems() As List(Of BitmapItem)
        Get
            Return _BitmapItems
        End Get
        Set(value As List(Of BitmapItem))
            _BitmapItems = value
        End Set
    End Property

    Public Property LineItems() As List(Of LineItem)
        Get
            Return _LineItems
        End Get
        Set(value As List(Of LineItem))
            _LineItems = value
        End Set
    End Property

    ''' <summary>
    ''' getDrawingSize adds this space, in points, above and below the tallest item, while DrawItems
    ''' offsets every item by MarginTop.
    ''' </summary>
    Private _marginTop As Single = 5
    Private _marginBottom As Single = 5

    Public Property MarginTop() As Single
        Get
            Return _marginTop
        End Get
        Set(value As Single)
            _marginTop = value
        End Set
    End Property

    Public Property MarginBottom() As Single
        Get
            Return _marginBottom
        End Get
        Set(value As Single)
            _marginBottom = value
        End Set
    End Property


    ''' <summary>
    ''' The area's size is the widest and tallest of its text and line items plus both margins:
    ''' items 12 and 14 points tall give 14 + 5 + 5 = 24. Bitmap items are not measured.
    ''' </summary>
    Public Function getDrawingSize(ByRef g As Graphics) As SizeF

        Dim ta As TextItem
        Dim tas As SizeF
        Dim maxWidth As Single
        Dim maxHeight As Single

        For Each ta In Me.TextItems

            tas = ta.getDrawingSize(g)
            If tas.Width > maxWidth Then
                maxWidth = tas.Width
            End If
            If tas.Height > maxHeight Then
                maxHeight = tas.Height
            End If
        Next

        Dim la As LineItem

        For Each la In Me.LineItems

            tas = la.getDrawingSize(g)
            If tas.Width > maxWidth Then
                maxWidth = tas.Width
            End If
            If tas.Height > maxHeight Then
                maxHeight = tas.Height
            End If
        Next

        Return New SizeF(maxWidth, maxHeight + MarginTop + MarginBottom)

    End Function

    Public Sub DrawItems(ByRef g As Graphics, beginAt As PointF, currentPage As Int32, areaWidht As Single)

        Dim ta As TextItem

        For Each ta In TextItems
            ' Every item is placed relative to the same point, MarginTop below beginAt; text items
            ' also get the page number and the area width.
            ta.DrawContent(g, New PointF(beginAt.X, beginAt.Y + MarginTop), currentPage, areaWidht)
        Next

        Dim la As LineItem

        For Each la In LineItems
            la.DrawContent(g, New PointF(beginAt.X, beginAt.Y + MarginTop))
        Next

        Dim bi As BitmapItem

        For Each bi In BitmapItems
            bi.DrawContent(g, New PointF(beginAt.X, beginAt.Y + MarginTop))
        Next

        Dim rectPen As New Pen(Color.Red, 0.1)
        rectPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        rectPen.Dispose()

    End Sub

End Class
