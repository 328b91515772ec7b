''' <summary>
''' Starts the built program as its own process, the way the README starts it, and reads what it
''' leaves in the template database beside it.
''' </summary>
Public Class StartTests
    Private Function Start(ByVal arguments As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(ProgramFolder, "ScaleAdmin.Net.exe") & """ " & arguments)
        info.UseShellExecute = False
        info.WorkingDirectory = ProgramFolder
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    Private Function TemplateScalar(ByVal sql As String) As Object
        Dim connector As New clsDBconnector("", Template)
        connector.connect()
        Try
            Return connector.queryScalar(sql)
        Finally
            connector.disconnect()
        End Try
    End Function

    <Fact>
    Public Sub Start_ShowsTheMainWindowWithTranslatedCaptions()
        TemplateScalar("DELETE FROM text WHERE FormName = 'FRMMAIN'")
        Dim p As Process = Start("")
        Try
            ' translate_form stores each caption of frmMain that the text table lacks, so the rows
            ' appear once the splash has closed by itself and the main window has loaded.
            Assert.True(WaitFor(Function() CInt(TemplateScalar("SELECT COUNT(*) FROM text WHERE FormName = 'FRMMAIN' AND ControlName = 'FILEMENU'")) > 0, 40))
            Assert.False(p.HasExited)
        Finally
            p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub Switches_SetTheTelbevelFlag()
        For Each c In {New With {.Switch = "-makezippe", .Flag = "1"}, New With {.Switch = "-makegaltavio", .Flag = "0"}}
            TemplateScalar("UPDATE Parameter SET Value = 'x' WHERE idParameter = 1")
            Dim p As Process = Start(c.Switch)
            Try
                Dim flag As String = c.Flag
                Assert.True(WaitFor(Function() CStr(TemplateScalar("SELECT Value FROM Parameter WHERE idParameter = 1")) = flag, 40))
            Finally
                p.Kill()
            End Try
        Next
    End Sub
End Class
