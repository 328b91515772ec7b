Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing

''' <summary>
''' A straight line whose two end points are relative to the point passed to DrawContent.
''' </summary>
Public Class LineItem
    Private _PositionStart As PointF
    Private _PositionEnd As PointF

    Public Property PositionStart() As PointF
        Get
            Return _PositionStart
        End Get
        Set(ByVal value As PointF)
            _PositionStart = value
        End Set
    End Property

    Public Property PositionEnd() As PointF
        Get
            Return _PositionEnd
        End Get
        Set(ByVal value As PointF)
            _PositionEnd = value
        End Set
    End Property

    Private _linePen As Pen
    Public Property LinePen() As Pen
        Get
            Return _linePen
        End Get
        Set(ByVal value As Pen)
            _linePen = value
        End Set
    End Property

    ''' <summary>
    ''' Get the size of the printed area for this lineItem.
    ''' This is a convenient tool to calculate the size you want to print in case of using printpage event.
    ''' </summary>
    ''' <param name="g">The graphics area to be used for the drawing.</param>
    ''' <returns>System.Drawing.SizeF</returns>
    Public Function getDrawingSize(ByRef g As Graphics) As SizeF
        Dim rf As New RectangleF

        'Calculate the rectangle spanned by the start and end position
        If PositionStart.X < PositionEnd.X Then
            rf.X = PositionStart.X
            rf.Width = PositionEnd.X - PositionStart.X
        Else
            rf.X = PositionEnd.X
            rf.Width = PositionStart.X - PositionEnd.X
        End If
        If PositionStart.Y < PositionEnd.Y Then
            rf.Y = PositionStart.Y
            rf.Height = PositionEnd.Y - PositionStart.Y
        Else
            rf.Y = PositionEnd.Y
            rf.Height = PositionStart.Y - PositionEnd.Y
        End If

        Dim mySizeF As New SizeF(rf.Width, rf.Height)
        Return mySizeF
    End Function
    Public Sub DrawContent(ByRef g As Graphics, ByVal beginAt As PointF)
        ' LinePen must be assigned. Both ends are shifted by the same beginAt offset.
        g.DrawLine(LinePen, beginAt.X + PositionStart.X, beginAt.Y + PositionStart.Y, beginAt.X + PositionEnd.X, beginAt.Y + PositionEnd.Y)
    End Sub

End Class
