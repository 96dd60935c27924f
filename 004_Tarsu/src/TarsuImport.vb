Imports System.IO.Path
Imports System.Data.Odbc
Imports System.IO
Imports Tarsu.Dichiarazioni
Imports Orm
Imports System

Public Class TarsuImport

	Public Shared Function ControllaFile(ByRef IDImport As String, filename As String, ByRef messErrore As String) As StatoControllo

		Try

			Dim XmlSchemaData As New DataSet
			Dim DtImport As New DataTable
			'Carichiamo la struttura dell'autocomponentistica per importare i file xml
			XmlSchemaData.ReadXmlSchema(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location) & "\Schema\TARSU.XSD")
			XmlSchemaData.EnforceConstraints = False
			'continuo importazione del file pulito in datset
			XmlSchemaData.ReadXml(filename, System.Data.XmlReadMode.IgnoreSchema)

			Dim Query As String = " SELECT DatiRichiesta.IDImport " _
			& " FROM DatiOut " _
			& " INNER JOIN DatiRichiesta ON DatiOut.IDImport = DatiRichiesta.IDImport " _
			& " WHERE DatiRichiesta.DataIniziale= " & DB.fDateCmp(XmlSchemaData.Tables("DatiRichiesta").Rows(0).Item("DataIniziale").ToString) _
			& " AND DatiRichiesta.N_File=" & DB.fNum(XmlSchemaData.Tables("DatiRichiesta").Rows(0).Item("N_File").ToString) _
			& " AND DatiRichiesta.N_File_Tot=" & DB.fNum(XmlSchemaData.Tables("DatiRichiesta").Rows(0).Item("N_File_Tot").ToString) _
			& " AND DatiOut.Comune=" & DB.fStr(XmlSchemaData.Tables("DatiOut").Rows(0).Item("Comune").ToString)

			DB.ExecQry(Query, DtImport)
			If DtImport.Rows.Count > 0 Then
				IDImport = DtImport.Rows(0).Item("IDImport").ToString
				Return StatoControllo.Importato
			End If

			Return StatoControllo.Ok

		Catch ex As Exception
			messErrore = ex.Message
			Return StatoControllo.FileNonImportabile
		End Try

	End Function

	Public Shared Sub EseguiImport(nomeFile As String)

		Dim ds As New DataSet
		'Carichiamo la struttura dell'autocomponentistica per importare i file xml
		ds.ReadXmlSchema(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location) & "\Schema\TARSU.XSD")
		ds.EnforceConstraints = False
		'continuo importazione del file pulito in datset
		ds.ReadXml(nomeFile, System.Data.XmlReadMode.IgnoreSchema)

		Dim MaxIDImport As String = DB.ProssimoID("IDImport", "DatiRichiesta")

		Dim connessione As New OdbcConnection(DB.StringaConnessione)
		connessione.Open()

		Dim cmd As New OdbcCommand
		cmd.Connection = connessione
		'tutto il file in una transazione: se una riga non entra, non resta nulla del flusso
		cmd.Transaction = connessione.BeginTransaction

		'Variabili x costruire i comandi coi parametri'
		Dim strCampi As String
		Dim strValori As String

		Try
		For Each tabella As DataTable In ds.Tables
			strCampi = "INSERT INTO " & tabella.TableName & "(IDImport"
			For Each colonna As DataColumn In tabella.Columns
				strCampi &= "," & colonna.ColumnName

			Next

			strCampi &= ") VALUES(" & DB.fNum(MaxIDImport)

			For Each riga As DataRow In tabella.Rows
				strValori = ""
				For Each colonna As DataColumn In tabella.Columns

					If colonna.ColumnName.EndsWith("_Id") = True Then
						strValori &= "," & DB.fStr(MaxIDImport & "-" & riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.Boolean" Then
						strValori &= "," & DB.fBool(riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.Int32" Then
						strValori &= "," & DB.fNum(riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.String" Then
						strValori &= "," & DB.fStr(riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.DateTime" Then
						strValori &= "," & DB.fDate(riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.UInt64" Then
						strValori &= "," & DB.fNum(riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.Char" Then
						strValori &= "," & DB.fStr(riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.Int64" Then
						strValori &= "," & DB.fNum(riga(colonna.ColumnName).ToString)
					ElseIf colonna.DataType.ToString = "System.Decimal" Then
						strValori &= "," & DB.fDbl(riga(colonna.ColumnName).ToString)
					Else
						MessageBox.Show(colonna.DataType.ToString)
					End If
				Next

				strValori &= ")"

				cmd.CommandText = strCampi & strValori

				Try
					cmd.ExecuteNonQuery()
				Catch ex As Exception
					Throw ex
				End Try

			Next

		Next

		'messaggio avvertiva piu' di un documento con nome delle vie e civici che non corrispondono, in vista dell'incrocio planimetrie e docfa
		'forziamo a "N" la colonna "IncrociaPlanimetria" e "IncrociaDocfa" della tabella "Identificativo" per tutti i documenti
		cmd.CommandText = "UPDATE Identificativo SET IncrociaPlanimetria='N',IncrociaDocfa='N'"
		cmd.ExecuteNonQuery()

		'aggiorno stato catasto in dati "Sincronizza"
		cmd.CommandText = "UPDATE Sincronizzazione SET CatastoPlanimetrieSincronizzati='N',CatastoDocfaSincronizzati='N' "
		cmd.ExecuteNonQuery()

		'imposto nella tabella datiRichiesta "Aggiornamenti"
		cmd.CommandText = "UPDATE DatiRichiesta SET fIDTipoImport=1 WHERE IDImport=" & DB.fNum(MaxIDImport)
		cmd.ExecuteNonQuery()
		cmd.Transaction.Commit()
		Catch
			cmd.Transaction.Rollback()
			Throw
		Finally
		connessione.Close()
		End Try

	End Sub

	Public Enum StatoControllo
		Ok
		Importato
		FileNonImportabile
	End Enum

End Class
