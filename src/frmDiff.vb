''' <summary>
''' MDI child that lists the differences of one scale found by frmUpDownLoad's Compare. Its Tag
''' "0;0" (type 0) makes openLastWindows leave it closed at the next start.
''' </summary>
Public Class frmDiff

End Class
