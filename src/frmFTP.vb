Public Class frmFTP

End Class
