Public Class frmAdjust2

End Class
