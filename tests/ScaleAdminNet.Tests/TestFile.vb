<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sets the program's globals as Sub Main and frmMain do: db on the template ScaleAdmin.odb beside
''' the program, texte loaded, and db1 on a fresh working file copied from the template.
''' </summary>
Public Module TestFile
    Public ReadOnly ProgramFolder As String = Path.GetDirectoryName(New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath)
    Public ReadOnly Template As String = Path.Combine(ProgramFolder, "ScaleAdmin.odb")

    Public Function NewWorkingFile() As String
        db_Filename = Template
        Connect_Database(db)
        Load_Texte()
        db_Filename = Path.Combine(Path.GetTempPath(), "scaleadmin-test-" & Guid.NewGuid.ToString("N") & ".sdb")
        File.Copy(Template, db_Filename)
        Connect_Database(db1)
        Return db_Filename
    End Function

    ''' <summary>
    ''' Runs Windows Forms events until done returns True or the seconds run out. A throw counts as
    ''' not done yet, as when another process holds the database locked for a moment.
    ''' </summary>
    Public Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until Succeeds(done)
            If Now > deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>Shows frmMain's default instance once, without a recent file, so MDI children can be made.</summary>
    Public Function ShowMain() As frmMain
        Dim main As frmMain = Global.ScaleAdmin.Net.My.MyProject.Forms.frmMain
        If Not main.Visible Then
            db.insertData("UPDATE Parameter SET Value = '' WHERE idParameter = 4")
            main.Show()
        End If
        Return main
    End Function

    Private Function Succeeds(ByVal done As Func(Of Boolean)) As Boolean
        Try
            Return done()
        Catch
            Return False
        End Try
    End Function
End Module
