Imports System.Data.Common
Imports Orm.Data
Public Class Sicurezza
    ''' <summary>
    ''' Succeeds when at least one Utenti row matches both values; only then are they kept in the
    ''' shared properties, and a failure leaves earlier values in place.
    ''' </summary>
    Public Shared Function ControllaUsername(ByVal user As String, ByVal psw As String) As Boolean

        Dim dt As New DataTable
        DB.ExecQry("SELECT * FROM Utenti WHERE Username=" & DB.fStr(user) & " AND Password=" & DB.fStr(psw), dt)

        If dt.Rows.Count > 0 Then
            Username = user
            Password = psw
            Return True
        Else
            Return False
        End If
    End Function

    Shared Property Username As String
    Shared Property Password As String

    ''' <summary>
    ''' Changes nothing, without error, when the user and old password match no row.
    ''' </summary>
    Public Shared Sub CambiaPassword(ByVal user As String, ByVal pwd As String, ByVal nuovapwd As String)
        DB.ExecQry("UPDATE Utenti SET Password=" & DB.fStr(nuovapwd) & " WHERE Username=" & DB.fStr(user) & " AND Password=" & DB.fStr(pwd))
    End Sub
End Class
