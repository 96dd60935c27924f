' Reads a data file in XML, using a fixed XSD schema, into a DataSet and copies it into database
' tables of the same names. ControllaFile looks for an earlier import with the same key fields and
' reports the outcome. EseguiImport inserts every row of every table under one new IDImport. It
' then resets the catasto cross-match flags and marks the request with type 2. Both methods load
' the schema from a Schema folder beside the entry assembly. EseguiImport does no duplicate check
' of its own.
Imports Orm
Imports System.data.Odbc
Public Class TaresImport
    ''' <summary>
    ''' Outcomes of ControllaFile: Ok when no earlier import matches, Importato when one does (its
    ''' ID is returned), FileNonImportabile when reading or querying throws.
    ''' </summary>
    Enum StatoControllo
        Ok = 0
        Importato = 1
        FileNonImportabile = 2

    End Enum
    ''' <summary>
    ''' IDImport is set only on a match, and messErrore only on an exception. If DatiRichiesta or
    ''' DatiOut has no rows, Rows(0) throws and the result is FileNonImportabile.
    ''' </summary>
    Shared Function ControllaFile(ByRef IDImport As String, ByVal filename As String, ByRef messErrore As String) As StatoControllo
        Try
            Dim myds As System.Data.DataSet = New DataSet
            Dim myTable As DataTable = New DataTable
            Dim sqlControllo As String
            myds.ReadXmlSchema(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location) & "\Schema\TARSU_TARES_2013.XSD")
            ' With constraints off, rows that break schema keys or relations still load instead of
            ' making ReadXml fail.
            myds.EnforceConstraints = False
            myds.ReadXml(filename)

            ' The match key is DataIniziale, N_File and N_File_Tot from the first DatiRichiesta
            ' row plus Comune from the first DatiOut row. Later rows are not checked.
            sqlControllo = " SELECT DatiRichiesta.IDImport " _
                    & " FROM DatiOut " _
                    & " INNER JOIN DatiRichiesta ON DatiOut.IDImport = DatiRichiesta.IDImport " _
                    & " WHERE DatiRichiesta.DataIniziale= " & DB.fDateCmp(myds.Tables("DatiRichiesta").Rows(0).Item("DataIniziale").ToString) _
                    & " AND DatiRichiesta.N_File=" & DB.fNum(myds.Tables("DatiRichiesta").Rows(0).Item("N_File").ToString) _
                    & " AND DatiRichiesta.N_File_Tot=" & DB.fNum(myds.Tables("DatiRichiesta").Rows(0).Item("N_File_Tot").ToString) _
                    & " AND DatiOut.Comune=" & DB.fStr(myds.Tables("DatiOut").Rows(0).Item("Comune").ToString)
            DB.ExecQry(sqlControllo, myTable)
            If myTable.Rows.Count > 0 Then
                ' If several imports match, only the first returned row's ID is reported.
                IDImport = myTable.Rows(0).Item("IDImport").ToString
                Return StatoControllo.Importato
            End If
            Return StatoControllo.Ok
        Catch ex As Exception
            messErrore = ex.Message
            Return StatoControllo.FileNonImportabile
        End Try
    End Function
    Shared Sub EseguiImport(ByVal nomeFile As String)
        Dim myds As System.Data.DataSet = New DataSet
        myds.ReadXmlSchema(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location) & "\Schema\TARSU_TARES_2013.XSD")
        myds.EnforceConstraints = False
        myds.ReadXml(nomeFile)

        Dim IDImportRichiesta As String
        Dim mytableOrigin As DataTable
        Dim sql As String
        ' The new ID is obtained before the connection and transaction open, and every inserted
        ' row carries it.
        IDImportRichiesta = DB.ProssimoID("IDImport", "DatiRichiesta")
        Dim connessione As OdbcConnection = New OdbcConnection(Dichiarazioni.DB.StringaConnessione)

        Dim command As OdbcCommand


        Dim mydatacolumnOrigin As DataColumn
        Dim mydatarowOrigin As DataRow
        Dim mydatacolumnDest As DataColumn
        Dim values As String

        connessione.Open()
        command = New OdbcCommand()
        command.Connection = connessione
        ' The whole file goes in one transaction, so a failed insert leaves nothing of it.
        command.Transaction = connessione.BeginTransaction
        Try
        For Each mytableOrigin In myds.Tables
            ' The column list is built once per table: IDImport first, then the schema columns in
            ' order. Every DataSet table and column name must therefore exist in the database.
            ' Example: DatiRichiesta with DataIniziale and N_File gives "INSERT INTO
            ' DatiRichiesta(IDImport,DataIniziale,N_File) VALUES(<id>", and each row appends its
            ' own values.
            sql = "INSERT INTO " & mytableOrigin.TableName & "(IDImport"
            For Each mydatacolumnOrigin In mytableOrigin.Columns
                sql = sql & "," & mydatacolumnOrigin.ColumnName
            Next
            sql = sql & ") VALUES(" & DB.fNum(IDImportRichiesta)

            For Each mydatarowOrigin In mytableOrigin.Rows

                values = ""
                For Each mydatacolumnDest In mytableOrigin.Columns
                    ' Values of columns ending in "_Id" are prefixed with the import ID and stored
                    ' as strings, so the same key from different files cannot collide. With ID 57
                    ' and value 3 this stores '57-3'.
                    If (mydatacolumnDest.ColumnName.EndsWith("_Id")) Then
                        values = values & "," & DB.fStr(IDImportRichiesta & "-" & mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                    Else
                        ' Types are matched by name. The three integer types go through fNum,
                        ' Decimal through fDbl, and String and Char through fStr.
                        If (mydatacolumnDest.DataType.ToString() = "System.Boolean") Then
                            values = values & "," & DB.fBool(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        ElseIf (mydatacolumnDest.DataType.ToString() = "System.Int32") Then
                            values = values & "," & DB.fNum(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        ElseIf (mydatacolumnDest.DataType.ToString() = "System.String") Then
                            values = values & "," & DB.fStr(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        ElseIf (mydatacolumnDest.DataType.ToString() = "System.DateTime") Then
                            values = values & "," & DB.fDate(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        ElseIf (mydatacolumnDest.DataType.ToString() = "System.UInt64") Then
                            values = values & "," & DB.fNum(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        ElseIf (mydatacolumnDest.DataType.ToString() = "System.Char") Then
                            values = values & "," & DB.fStr(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        ElseIf (mydatacolumnDest.DataType.ToString() = "System.Int64") Then
                            values = values & "," & DB.fNum(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        ElseIf (mydatacolumnDest.DataType.ToString() = "System.Decimal") Then
                            values = values & "," & DB.fDbl(mydatarowOrigin.Item(mydatacolumnDest.ColumnName).ToString())
                        Else
                            ' Any other type shows its name in a message box and adds no value for
                            ' that column.
                            MessageBox.Show(mydatacolumnDest.DataType.ToString())
                        End If
                    End If

                Next
                ' Closes the VALUES list that was opened in sql.
                values = values & ")"

                command.CommandText = sql & values
                Try
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    ' Rethrowing lets the outer Catch roll back the whole file.
                    Throw ex
                End Try
            Next
        Next
        'Incrociamento Banca Dati Catastale!!
        command.CommandText = "UPDATE Identificativo SET IncrociaPlanimetria='N',IncrociaDocfa='N'"

        ' There is no WHERE clause, so the flags are reset on every Identificativo row, not only
        ' the imported ones.
        command.ExecuteNonQuery()
        command.CommandText = "UPDATE Sincronizzazione SET CatastoPlanimetrieSincronizzati='N',CatastoDocfaSincronizzati='N' "

        ' The Sincronizzazione flags are cleared the same way, for all rows.
        command.ExecuteNonQuery()

        'fine incrocio banca dati catastale!
        command.CommandText = "UPDATE DatiRichiesta SET fIDTipoImport=2 WHERE IDImport=" & DB.fNum(IDImportRichiesta)
        ' If any insert throws, the resets and this type mark are skipped, and the rows already
        ' inserted are rolled back.
        command.ExecuteNonQuery()
        command.Transaction.Commit()
        Catch
            ' After the rollback the error is rethrown so the caller still sees the failure.
            command.Transaction.Rollback()
            Throw
        Finally
        ' The connection closes on both the commit path and the failure path.
        connessione.Close()
        End Try
    End Sub

End Class
