Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing

Public Class BitmapItem
    Private _Position As PointF
    Public Property Position() As PointF
        Get
            Return _Position
        End Get
        Set(ByVal value As PointF)
            _Position = value
        End Set
    End Property

    Private _image As Bitmap
    Public Property Image() As Bitmap
        Get
            Return _image
        End Get
        Set(ByVal value As Bitmap)
            _image = value
        End Set
    End Property

    ''' <summary>
    ''' Get the size of the printed area for this bitmapItem.
    ''' This is a convenient tool to calculate the size you want to print.
    ''' </summary>
    ''' <param name="g">The graphics area to be used for the drawing. This is important to get the right size of the printed area</param>
    ''' <returns>System.Drawing.SizeF the size of the box occurred by printing</returns>
    Public Function getDrawingSize(ByRef g As Graphics) As SizeF
        ' Image must be set. The size is the image's own (pixels / dpi inches) in points, the unit
        ' clsgridPrinter draws its pages in. Example: an image 100 pixels wide at 96 dpi gives a
        ' width of 100 / 96 * 72 = 75.
        Dim mySizeF As New SizeF(Image.Width / Image.HorizontalResolution * 72, Image.Height / Image.VerticalResolution * 72)
        Return mySizeF
    End Function
    Public Sub DrawContent(ByRef g As Graphics, ByVal beginAt As PointF)
        beginAt.X = beginAt.X + Me.Position.X
        beginAt.Y = beginAt.Y + Me.Position.Y
        ' The position is rounded to whole pixels, and the image is drawn at its own size
        ' without scaling to the measured size.
        g.DrawImageUnscaled(Image, Point.Round(beginAt))
    End Sub

End Class
