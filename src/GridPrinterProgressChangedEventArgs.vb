''' <summary>
''' Carries a print job's progress, current page and overall page count to event handlers as three
''' read-only integers, which can only be set through the three-argument constructor. The
''' parameterless constructor leaves all three at zero.
''' </summary>
Public Class GridPrinterProgressChangedEventArgs
    Inherits EventArgs

    Private _Progress As Integer
    Public ReadOnly Property Progress() As Integer
        Get
            Return _Progress
        End Get
    End Property

    Private _CurrentPage As Integer
    Public ReadOnly Property CurrentPage() As Integer
        Get
            Return _CurrentPage
        End Get
    End Property

    Private _OverallPages As Integer
    Public ReadOnly Property OverallPages() As Integer
        Get
            Return _OverallPages
        End Get
    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal progress As Integer, ByVal currentPage As Integer, ByVal OverallPages As Integer)
        Me.New()
        _Progress = progress
        _CurrentPage = currentPage
        _OverallPages = OverallPages
    End Sub
End Class
