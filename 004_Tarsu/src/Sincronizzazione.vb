Imports Orm.Data
Imports System.Data.Common
Public Class Sincronizzazione

    ''' <summary>
    ''' True when any Sincronizzazione row has this flag set to S; no rows or any other value give
    ''' False. The Docfa variant below does the same for its own flag.
    ''' </summary>
    Public Shared Function DatiMetriciPlanimetrieSincronizzati() As Boolean
        Dim sql As String

        Dim dt As New DataTable
        sql = " SELECT * FROM Sincronizzazione WHERE CatastoPlanimetrieSincronizzati='S'"
        DB.ExecQry(sql, dt)

        Return dt.Rows.Count > 0
    End Function

    Public Shared Function DatiMetriciDocfaSincronizzati() As Boolean
        Dim sql As String

        Dim dt As New DataTable
        sql = " SELECT * FROM Sincronizzazione WHERE CatastoDocfaSincronizzati='S'"
        DB.ExecQry(sql, dt)

        Return dt.Rows.Count > 0
    End Function
End Class
