Imports System.Drawing.Printing

''' <summary>
''' PrintDocument that prints a list of grids with a header line and a footer line.
''' </summary>
Public Class clsgridPrinter
    Inherits PrintDocument
    Event ProgressChanged(sender As Object, e As GridPrinterProgressChangedEventArgs)
    Private _initPrinter As Boolean
    Private _SingleGridPerPage As Boolean
    Private _CurrentGridIndex As Int32
    Private _CurrentGridHeight As Single

    Private _HeaderArea As HeaderFooterLine
    Private _FooterArea As HeaderFooterLine

    Private _Grids As List(Of printableDataGridView)

    Private _GridDistance As Single

    Private _CurrentPage As Int32
    Private _OverallPages As Int32
    Private _DataRectangle As RectangleF
    Private _marginBounds As RectangleF
    Sub New()
        MyBase.New()
        _CurrentGridIndex = 0

        _HeaderArea = New HeaderFooterLine()
        _FooterArea = New HeaderFooterLine()
        _Grids = New List(Of printableDataGridView)()

        ' Default gap between grids.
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
    ''' Resets the page, the grid index and each grid's row position, so the same document can print
    ''' again, for example after a preview.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)

        MyBase.OnBeginPrint(e)

        _initPrinter = True
        _CurrentGridIndex = 0

        _CurrentPage = 1

        ' Grids must not be Nothing here, because For Each over Nothing throws.
        For Each gridout As printableDataGridView In Grids
            gridout.CurrentPrintRow = 0
        Next
    End Sub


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
    ''' Both margins default to 5 and are added to the measured height.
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
    ''' Items are measured as if drawn at one origin. Width is the widest item, and height is the
    ''' tallest item plus both margins. Example: text heights 12 and 18 with margins 5 and 5 give
    ''' 28. With no items the size is 0 by 10. Bitmap items are not measured.
    ''' </summary>
    Public Function getDrawingSize(ByRef g As Graphics) As SizeF

        Dim ta As TextItem
        Dim tas As SizeF
        Dim werte As Single
        Dim wertb As Single

        For Each ta In Me.TextItems

            tas = ta.getDrawingSize(g)
            If tas.Width > werte Then
                werte = tas.Width
            End If
            If tas.Height > wertb Then
                wertb = tas.Height
            End If
        Next

        Dim la As LineItem

        For Each la In Me.LineItems

            tas = la.getDrawingSize(g)
            If tas.Width > werte Then
                werte = tas.Width
            End If
            If tas.Height > wertb Then
                wertb = tas.Height
            End If
        Next

        Return New SizeF(werte, wertb + MarginTop + MarginBottom)

    End Function

    Public Sub DrawItems(ByRef g As Graphics, beginAt As PointF, currentPage As Int32, areaWidht As Single)

        Dim ta As TextItem

        For Each ta In TextItems
            ' Every item starts at the same point, moved down by MarginTop. Only text items
            ' receive the page number and the area width.
            ta.DrawContent(g, New PointF(beginAt.X, beginAt.Y + MarginTop), currentPage, areaWidht)
        Next

        Dim la As LineItem

        For Each la In LineItems
            la.DrawContent(g, New PointF(beginAt.X, beginAt.Y + MarginTop))
        Next

        Dim bi As BitmapItem

        ' Bitmaps are drawn last, so they cover text and lines where they overlap.
        For Each bi In BitmapItems
            bi.DrawContent(g, New PointF(beginAt.X, beginAt.Y + MarginTop))
        Next

        Dim rectPen As New Pen(Color.Red, 0.1)
        rectPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

    End Sub

End Class
