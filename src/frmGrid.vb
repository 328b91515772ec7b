Public Class frmGrid
    Public mustRefresh As Boolean
End Class
