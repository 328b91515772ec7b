''' <summary>
''' MDI child that shows the parameters of one group of one scale, Tag "idscale;idscaleparametergroup",
''' with their stored values from scaledata. An edited value is saved at once.
''' </summary>
Public Class frmGrid
    ''' <summary>
    ''' frmMain sets this after a download; the next Timer1 tick reloads the values.
    ''' </summary>
    Public mustRefresh As Boolean
    Private idscale As Integer
    Private idgroup As Integer

    Private Sub frmGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim p() As String = Split(Me.Tag, ";", 3)
        idscale = CInt(p(0))
        idgroup = CInt(p(1))
        translate_form(Me)
        Load_Values()
    End Sub

    Private Sub Load_Values()
        Dim sql As String = "SELECT t.text AS Parameter, sd.value, mu.unitname AS Unit, sp.defaultvalue, sd.idscaledata" & _
                 " FROM scaleparameter AS sp, scale AS s, scaledata AS sd, measureunit AS mu, text AS t" & _
                 " WHERE s.idscale = @p0 AND sp.idscaleparametergroup = @p1 AND sp.idscaletype = s.idscaletype" & _
                 " AND sd.idscale = s.idscale AND sd.idscaleparameter = sp.idscaleparameter AND sp.idmeasureunit = mu.idmeasureunit" & _
                 " AND t.idScaleParameter = sp.idScaleParameter AND t.idlanguage = @p2 ORDER BY sp.idscaleparameter"
        Dim table As DataTable = db1.queryParameters(sql, idscale, idgroup, idLanguage)
        Grid.Rows.Clear()
        For Each row As DataRow In table.Rows
            Grid.Rows.Add(row("Parameter"), row("value"), row("Unit"), row("defaultvalue"), row("idscaledata"))
        Next
    End Sub

    Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellValueChanged
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = Value.Index Then
            ' An emptied cell may hold DBNull, which Convert.ToString saves as an empty value.
            With Grid.Rows(e.RowIndex)
                db1.queryParameters("UPDATE scaledata SET value = @p0 WHERE idscaledata = @p1", Convert.ToString(.Cells(Value.Index).Value), .Cells(idscaledata.Index).Value)
            End With
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If mustRefresh Then
            mustRefresh = False
            Load_Values()
        End If
    End Sub
End Class
