Imports System.Drawing.Printing
Imports System.Drawing.Font

''' <summary>
''' Represents a Text to be added to an HeaderFooterItem. 
''' <example>
''' For Example: This code adds a HeaderFooterLine containing some texts.
''' <code>
''' 'Create the TextItems
''' Dim oText As TextItem = New TextItem("Company Name")
''' Dim oText2 As TextItem = New TextItem("Date: 05.12.2014")
''' 'Set the alignment to Far of the StringAlignment-Enumeration to arange the textitem on the far side of the HeaderArea' 
''' oText2.Alignment = StringAlignment.Far
''' 
''' 'Add both TextItems to a HeaderFooterLine)
''' Dim oHeaderLine As New HeaderFooterLine(oText)
''' oHeaderLine.Add(oText2)
''' 'Add the HeaderFooterLine to the printableDataGridView Object
''' Dim prnGrid As printableDataGridView = New printableDataGridView(Me.grdId, e.Graphics)
''' prnGrid.HeaderArea.Add(oHeaderLine)
''' </code>
''' </example>
''' </summary>
Partial Public Class TextItem


    Private _Text As String
    ''' <summary>
    ''' Just the plain Text
    ''' </summary>

    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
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
    Private _Font As Font
    Public Property Font() As Font
        Get
            Return _Font
        End Get
        Set(ByVal value As Font)
            _Font = value
        End Set
    End Property
    Private _isPageIndicator As Boolean
    ''' <summary>
    ''' Set to true if you want a page indicator behind the Text. You can specify the format for the page indicator by using PageIndicatorFormat
    ''' </summary>
    Public Property IsPageIndicator() As Boolean
        Get
            Return _isPageIndicator
        End Get
        Set(ByVal value As Boolean)
            _isPageIndicator = value
        End Set
    End Property
    Private _pageIndicatorFormat As String
    ''' <summary>
    ''' The format for the page indicator of the PrintableTextItem.
    ''' </summary>
    ''' <remarks>The page number is formatted with this format string.
    ''' Example: 
    ''' 00000: fills the zero at the left side so that the page number is five digits long. Example 00002 
    ''' </remarks>
    Public Property PageIndicatorFormat() As String
        Get
            Return _pageIndicatorFormat
        End Get
        Set(ByVal value As String)
            _pageIndicatorFormat = value
        End Set
    End Property

    Private _Alignment As Drawing.StringAlignment
    ''' <summary>
    ''' The Alignment property keeps its value in this StringFormat, and DrawContent passes the
    ''' same StringFormat to DrawString, so _sf must exist before Alignment is read or set.
    ''' </summary>
    Private _sf As StringFormat
    ''' <summary>
    ''' Change this value if you want to arange the text at the center or the right side of the printed Area. 
    ''' </summary>

    Public Property Alignment() As StringAlignment
        Get
            Return _sf.Alignment
        End Get
        Set(ByVal value As StringAlignment)
            _sf.Alignment = value
        End Set
    End Property

    Public Sub New()
        _sf = New StringFormat
        _Font = New Font("Verdana", 4, FontStyle.Regular, GraphicsUnit.Millimeter)
        _pageIndicatorFormat = "0"
    End Sub
    ''' <summary>
    ''' Creates a new TextItem Object to be printed on the PrintableHeaderFooterArea.
    ''' </summary>
    Public Sub New(ByVal text As String)
        ' Chains to the parameterless constructor first, so the text set here is applied after
        ' anything that constructor does.
        Me.New()
        Me.Text = text
    End Sub
    ''' <summary>
    ''' Creates a new TextItem Object to be printed on the PrintableHeaderFooterArea at the given position.
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal position As PointF)
        Me.New(text)
        Me.Position = position

    End Sub
    Public Sub New(ByVal text As String, ByVal position As PointF, ByVal font As Font)
        Me.New(text, position)
        Me.Font = font
    End Sub

    ''' <summary>
    ''' Get the size of the printed area for this textItem.
    ''' This is a convenient tool to calculate the size you want to print in case of using printpage event.
    ''' The height of the rectangle corresponds exactly to the height of the font in relation to the used graphics area.
    ''' The width of the rectangle corresponds exactly to the width of the text in relation to the used graphics area
    ''' </summary>
    ''' <param name="g">The graphics area to be used for the drawing. This is important to get the right size of the printed area</param>
    ''' <returns>System.Drawing.SizeF the size of the box occurred by printing the textItem</returns>
    Public Function getDrawingSize(ByRef g As Graphics) As SizeF
        ' Font must be assigned. The size depends on the Graphics passed in, so a printer
        ' Graphics and a screen Graphics can give different results.
        Return g.MeasureString(Text, Me.Font)
    End Function
    ''' <summary>
    ''' Text is always drawn in black. The areaWidth sets how far Center or Far alignment moves
    ''' the text.
    ''' </summary>
    Public Sub DrawContent(ByRef g As Graphics, ByVal beginAt As PointF, ByVal currentPage As Integer, ByVal areaWidth As Single)
        ' beginAt is a structure passed ByVal, so adding Position here does not move the
        ' caller's point.
        beginAt.X = beginAt.X + Me.Position.X
        beginAt.Y = beginAt.Y + Me.Position.Y

        ' The rectangle spans the whole areaWidth so that the StringFormat alignment can place
        ' the text at the near side, the centre or the far side. Its height is measured from
        ' Text alone, without the page number.
        Dim rf As New RectangleF(beginAt.X, beginAt.Y, areaWidth, g.MeasureString(Text, Font).Height)

        If IsPageIndicator = True Then
            ' The page number follows the text after one space. Example: Text "Page",
            ' currentPage 2 and PageIndicatorFormat "000" give "Page 002".
            g.DrawString(Text + " " + Format(currentPage, PageIndicatorFormat), Me.Font, Brushes.Black, rf, _sf)
        Else
            g.DrawString(Text, Me.Font, Brushes.Black, rf, _sf)
        End If

    End Sub

End Class
