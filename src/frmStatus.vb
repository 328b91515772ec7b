''' <summary>
''' Borderless topmost window kept off the taskbar; callers must set Location.
''' </summary>
Public Class frmStatus

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
