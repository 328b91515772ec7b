''' <summary>
''' MDI child that lists the differences of one scale found by frmUpDownLoad's Compare.
''' </summary>
Public Class frmDiff

End Class
