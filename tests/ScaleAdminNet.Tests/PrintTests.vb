Imports System.Drawing.Printing

''' <summary>
''' Prints through clsgridPrinter as frmPrint joins it (frmPrint itself waits on its print dialog).
''' Mono's PrintDocument.Print needs an installed printer, so BitmapPrinter calls the page events
''' as Print does, each page on an A4 bitmap at 72 dpi (a pixel is a point, as on Mono's printer
''' graphics), with frmPrint's margins; the grids note on which page each row's cells are drawn.
''' </summary>
Public Class PrintTests
    Private Class BitmapPrinter
        Inherits clsgridPrinter
        ''' <summary>
        ''' Raises BeginPrint once, then PrintPage on a new bitmap for each page until the handler
        ''' clears HasMorePages, just as PrintDocument.Print loops.
        ''' </summary>
        Public Function PrintPages() As List(Of Bitmap)
            Dim pages As New List(Of Bitmap)
            Dim e As PrintPageEventArgs
            OnBeginPrint(New PrintEventArgs)
            Do
                ' 595 x 842 is A4 in points: 210 mm x 297 mm at 72 dpi.
                pages.Add(New Bitmap(595, 842))
                pages.Last.SetResolution(72, 72)
                ' Page bounds are in hundredths of an inch: A4 is 827 x 1169. The margin rectangle
                ' leaves 100 on the left and right, 50 at the top and 100 at the bottom.
                e = New PrintPageEventArgs(Graphics.FromImage(pages.Last), New Rectangle(100, 50, 627, 1019), New Rectangle(0, 0, 827, 1169), Nothing)
                OnPrintPage(e)
            Loop While e.HasMorePages
            Return pages
        End Function
    End Class

    ''' <summary>
    ''' The grids are added to this form so that binding builds their rows and columns.
    ''' </summary>
    Private ReadOnly host As New Form
    ''' <summary>
    ''' One dictionary per grid, in the order the grids were added, mapping each row index to the
    ''' page on which its value cell was first formatted.
    ''' </summary>
    Private ReadOnly rowPages As New List(Of Dictionary(Of Integer, Integer))
    Private page As Integer

    ''' <summary>A grid as frmPrint makes it: bound on a form, idscaledata and the subheader columns hidden.</summary>
    Private Function AddGrid(ByVal printer As clsgridPrinter, ByVal rows As Integer) As printableDataGridView
        Dim table As New DataTable
        For Each c In {"Parameter", "defaultvalue", "value", "Unit", "idscaledata", "Groupname", "Scalename", "number"}
            table.Columns.Add(c)
        Next
        For i As Integer = 1 To rows
            table.Rows.Add("Parameter " & i, "0", "v" & i, "kg", i, "Weighing", "Scale A", "1")
        Next
        Dim grid As New DataGridView
        host.Controls.Add(grid)
        grid.AllowUserToAddRows = False
        grid.DataSource = table
        ' Columns 4 to 7 are idscaledata, Groupname, Scalename and number, which are hidden as
        ' frmPrint hides them.
        For c As Integer = 4 To 7
            grid.Columns.Item(c).Visible = False
        Next
        Dim pages As New Dictionary(Of Integer, Integer)
        rowPages.Add(pages)
        ' Only the first formatting of the value column is kept, so each row's page is where it
        ' was first drawn.
        AddHandler grid.CellFormatting, Sub(s, e) If e.ColumnIndex = 2 AndAlso Not pages.ContainsKey(e.RowIndex) Then pages(e.RowIndex) = page
        Dim gridprint As New printableDataGridView(grid)
        gridprint.HeaderArea.TextItems.Add(New TextItem("Scale A [1] : Weighing"))
        printer.Grids.Add(gridprint)
        Return gridprint
    End Function

    Private Function NewPrinter() As BitmapPrinter
        Dim printer As New BitmapPrinter
        Dim header As New TextItem("SE ScaleAdmin.NET")
        header.Font = New Font("Verdana", 10, FontStyle.Underline, GraphicsUnit.Millimeter)
        header.Alignment = StringAlignment.Center
        printer.HeaderArea.TextItems.Add(header)
        printer.FooterArea.TextItems.Add(New TextItem(Now))
        Dim pageNumber As New TextItem("Page")
        pageNumber.Alignment = StringAlignment.Far
        pageNumber.IsPageIndicator = True
        printer.FooterArea.TextItems.Add(pageNumber)
        ' Every PrintPage event advances the page number that CellFormatting records.
        AddHandler printer.PrintPage, Sub() page += 1
        Return printer
    End Function

    <Fact>
    Public Sub Print_DrawsEveryRowAndContinuesALongTableWithItsPageNumber()
        Dim printer As BitmapPrinter = NewPrinter()
        Dim progress As New List(Of GridPrinterProgressChangedEventArgs)
        AddHandler printer.ProgressChanged, Sub(s, e) progress.Add(e)
        AddGrid(printer, 5)
        AddGrid(printer, 30)
        AddGrid(printer, 5)
        Dim images As List(Of Bitmap) = printer.PrintPages()

        ' The 40 rows fill two pages. The 30-row grid starts on page 1 and continues on page 2,
        ' and the last grid lies wholly on page 2.
        Assert.Equal(2, images.Count)
        Assert.Equal({5, 30, 5}, rowPages.Select(Function(p) p.Count).ToArray())
        Assert.Equal({1, 2}, rowPages(1).Values.Distinct().ToArray())
        Assert.Equal({2}, rowPages(2).Values.Distinct().ToArray())
        Assert.Equal({"1/2", "2/2"}, progress.Select(Function(p) p.CurrentPage & "/" & p.OverallPages).ToArray())

        ' The footer lines differ only in the page number.
        Dim first As Bitmap = images(0), second As Bitmap = images(1)
        Dim differs As Boolean
        ' Only the bottom tenth of each page is compared, where the footer is drawn. The date line
        ' is the same on both pages, so any difference comes from the page number.
        For y As Integer = first.Height * 9 \ 10 To first.Height - 1
            For x As Integer = 0 To first.Width - 1
                differs = differs OrElse first.GetPixel(x, y) <> second.GetPixel(x, y)
            Next
        Next
        Assert.True(differs)
    End Sub

    <Fact>
    Public Sub Print_StartsATableOnTheNextPageWhenItsMinimumBlockDoesNotFit()
        ' After the 20-row table, the first page has room for fewer than four rows but at least
        ' one. A minimum block of 4 pushes the 9-row table to page 2; a minimum of 1 lets it start
        ' on page 1.
        For Each c In {New With {.Minimum = 4, .Page = 2}, New With {.Minimum = 1, .Page = 1}}
            rowPages.Clear()
            page = 0
            Dim printer As BitmapPrinter = NewPrinter()
            AddGrid(printer, 20)
            AddGrid(printer, 9).MinimumPrintBlockSize = c.Minimum
            printer.PrintPages()
            Assert.Equal(c.Page, rowPages(1)(0))
        Next
    End Sub

    <Fact>
    Public Sub PrintSelection_MeasuresTheSelectedRowsAndReadsTheSelectedColumns()
        Dim gridprint As printableDataGridView = AddGrid(NewPrinter(), 5)
        Dim grid As DataGridView = host.Controls.OfType(Of DataGridView).Last
        Dim g As Graphics = host.CreateGraphics
        Dim all As Single = gridprint.getPrintRect(g).Height
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid.ClearSelection()
        grid.Rows(1).Selected = True
        grid.Rows(3).Selected = True
        gridprint.PrintRange = printableDataGridView.PrintRangeEnum.printSelection
        ' With rows 1 and 3 of 5 selected, three rows drop out of the measured height, each a row
        ' height plus the width of its line.
        Assert.Equal(all - 3 * (gridprint.RowHeight + gridprint.RowLinePen.Width), gridprint.getPrintRect(g).Height)

        For Each c As DataGridViewColumn In grid.Columns
            ' DataGridView refuses FullColumnSelect while any column is sortable, so sorting is
            ' switched off first.
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        grid.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
        grid.ClearSelection()
        grid.Columns(2).Selected = True
        gridprint.PrintRange = printableDataGridView.PrintRangeEnum.printSelection
        ' With only the value column selected, the printed view's first cell reads the first row's
        ' value, "v1".
        Assert.Equal("v1", gridprint(0, 0).Value)
    End Sub

    <Fact>
    Public Sub BitmapItem_MeasuresTheImageAtItsResolutionInPoints()
        Dim image As New Bitmap(96, 48)
        image.SetResolution(96, 96)
        ' 96 pixels at 96 dpi make one inch, which is 72 points; 48 pixels make half an inch,
        ' which is 36 points.
        Dim item As New BitmapItem With {.Image = image}
        ' An inch by half an inch is 72 x 36 points, the unit clsgridPrinter draws its pages in.
        Assert.Equal(New SizeF(72, 36), item.getDrawingSize(host.CreateGraphics))
    End Sub
End Class
