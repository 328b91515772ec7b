''' <summary>
''' Checks two shared helpers. GetSetText returns the given default caption for a form and control
''' it has no row for, and stores that caption, so a later edit of the stored upper-cased row is
''' what it returns next time. NullToZero turns DBNull and empty text into zero and passes other
''' values through.
''' </summary>
Public Class MainRulesTests
    <Fact>
    Public Sub GetSetText_StoresAMissingCaptionAndReturnsTheStoredOne()
        NewWorkingFile()
        Dim control As String = "TEST" & Guid.NewGuid.ToString("N")
        Assert.Equal("Caption", GetSetText("frmTest", control, "Caption"))
        db.insertData("UPDATE text SET Text = 'Translated' WHERE FormName = 'FRMTEST' AND ControlName = '" & control.ToUpper & "'")
        Assert.Equal("Translated", GetSetText("frmTest", control, "Caption"))
    End Sub

    <Fact>
    Public Sub NullToZero_GivesZeroForNullAndEmptyAndKeepsText()
        Assert.Equal("0", CStr(NullToZero(DBNull.Value)))
        Assert.Equal("0", CStr(NullToZero("")))
        Assert.Equal("abc", NullToZero("abc"))
        Assert.Equal(2.5, CDbl(NullToZero("2.5")))
    End Sub
End Class
