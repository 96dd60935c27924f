''' <summary>
''' Brings the database schema up to date using version counters kept in a one-row DatabaseInfo
''' table. Applica works from the Versione counter and ApplicaPrimaLogin from the separate
''' VersionePrimaLogin counter, so the two tracks advance independently. Both read their counter
''' through GetDatabaseVersionInfo, which creates the table when it cannot read it. Both then write
''' the current BUILD back so their steps are skipped on later runs. The old-release steps each
''' probe for a table with a SELECT and change the schema only when that probe throws, so running
''' them against a database that already has the table does nothing.
''' </summary>
Public Class AggiornamentiVersione

    Shared Sub Applica()

        ' A missing or unreadable DatabaseInfo table gives 1 here after it is created, so a fresh
        ' database takes the old-release branch below.
        Dim IntVers As Integer = GetDatabaseVersionInfo()

        ' Only a counter of 1 or lower runs the old-release migrations; each step carries its own
        ' probe, so a partly upgraded database only gets the pieces it lacks.
        If IntVers <= 1 Then ApplicaVecchieRelease()

        ' Writes the current BUILD (16), so on the next start the counter is above 1 and the
        ' migrations are skipped.
        If IntVers <> RisorseGlobali.BUILD Then Dichiarazioni.DB.ExecQry("UPDATE DatabaseInfo SET Versione=" & Dichiarazioni.DB.fNum(RisorseGlobali.BUILD))

    End Sub

    Shared Sub ApplicaPrimaLogin()

        Dim IntVers As Integer = GetDatabaseVersionInfo(True)

        ' A stored counter of 15 or lower runs the write test, and after the stamp below stores 16
        ' it no longer runs; the step has no probe of its own, so this counter alone decides
        ' whether it runs.
        If IntVers <= 15 Then ApplicaControlloScritturaDatabase()

        If IntVers <> RisorseGlobali.BUILD Then Dichiarazioni.DB.ExecQry("UPDATE DatabaseInfo SET VersionePrimaLogin=" & Dichiarazioni.DB.fNum(RisorseGlobali.BUILD))

    End Sub

    ''' <summary>
    ''' Any exception, such as a missing table, no row at Rows(0) or a value CInt cannot convert, is
    ''' treated as "no version info": the table is created and 1 is returned for either counter.
    ''' </summary>
    Shared Function GetDatabaseVersionInfo(Optional ByVal PrimaLogin As Boolean = False) As Integer

        Dim Tb As DataTable

        Try
            Tb = Nothing

            Dichiarazioni.DB.ExecQry("SELECT Versione,VersionePrimaLogin FROM DatabaseInfo", Tb)

            If PrimaLogin = True Then

                ' Only the first row is read, matching the single row CreateDatabaseVersionInfo
                ' inserts.
                Return CInt(Tb.Rows(0).Item("VersionePrimaLogin"))

            Else

                Return CInt(Tb.Rows(0).Item("Versione"))

            End If

        Catch ex As Exception

            CreateDatabaseVersionInfo()

            Return 1

        End Try

    End Function

    ''' <summary>
    ''' Inserts one row with both counters at 1, the same value GetDatabaseVersionInfo returns right
    ''' after calling this.
    ''' </summary>
    Shared Sub CreateDatabaseVersionInfo()

        Dim Sql As String

        Sql = "CREATE TABLE `DatabaseInfo`("
        Sql &= " `Versione` INTEGER, "
        Sql &= " `VersionePrimaLogin` INTEGER "
        Sql &= " )"

        Dichiarazioni.DB.ExecQry(Sql)

        Sql = " INSERT INTO DatabaseInfo(Versione,VersionePrimaLogin) "
        Sql &= " VALUES (1,1) "
        Dichiarazioni.DB.ExecQry(Sql)

    End Sub

    ''' <summary>
    ''' Creates a table and inserts a row into it, so a database that rejects schema changes or
    ''' writes makes ExecQry fail at this point.
    ''' </summary>
    Shared Sub ApplicaControlloScritturaDatabase()

        Dim Sql As String

        Sql = " CREATE TABLE `WriteTest` ( "
        Sql &= " `WriteHere` INTEGER "
        Sql &= " ) "

        Dichiarazioni.DB.ExecQry(Sql)

        Sql = " INSERT INTO WriteTest(WriteHere) VALUES(1)"

        Dichiarazioni.DB.ExecQry(Sql)

    End Sub

    ''' <summary>
    ''' Runs the planimetry, new-data and import-type steps in that order; each one checks for its
    ''' own table, so none depends on another having run.
    ''' </summary>
    Shared Sub ApplicaVecchieRelease()

        ApplicaPlanimetrie()

        ApplicaDatiNuovi()

        ApplicaTipoFlussi()

    End Sub

    ''' <summary>
    ''' Probes DatiTipoImport; only if that SELECT fails does it create the table and seed import
    ''' types 1 and 2, then adds the type column to DatiRichiesta.
    ''' </summary>
    Shared Sub ApplicaTipoFlussi()

        Dim Sql As String
        Dim TB As New DataTable

        Try
            Sql = " SELECT *  FROM  DatiTipoImport "

            Dichiarazioni.DB.ExecQry(Sql, TB)
        Catch ex As Exception
            Sql = " CREATE TABLE `DatiTipoImport` ("
            Sql &= " `IDTipoImport` long, "
            Sql &= " `DescrizioneTipoImport` varchar(255), "
            Sql &= " `DescrizioneShortTipoImport` varchar(255) "
            Sql &= " )"
            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " INSERT INTO DatiTipoImport (IDTipoImport,DescrizioneTipoImport,DescrizioneShortTipoImport) VALUES (1,'Dati Metrici TARSU','TARSU')"
            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " INSERT INTO DatiTipoImport (IDTipoImport,DescrizioneTipoImport,DescrizioneShortTipoImport) VALUES (2,'Dati Metrici TARES','TARES')"
            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " ALTER TABLE DatiRichiesta ADD COLUMN fIDTipoImport long "
            Dichiarazioni.DB.ExecQry(Sql)

            ' Requests stored before this column existed all get type 1, the first seeded type.
            Sql = " UPDATE DatiRichiesta SET fIDTipoImport=1 "
            Dichiarazioni.DB.ExecQry(Sql)
        End Try

    End Sub

    ''' <summary>
    ''' Probes DatiNuovi; on failure it makes Repertorio's Numero and Raccolta nullable varchar(12),
    ''' creates three tables joined by DatiNuovi_Id and adds id columns to DatiAtto and Repertorio.
    ''' </summary>
    Shared Sub ApplicaDatiNuovi()

        Dim Sql As String
        Dim TB As New DataTable

        Try

            Sql = " SELECT *  FROM  DatiNuovi"

            Dichiarazioni.DB.ExecQry(Sql, TB)

        Catch ex As Exception

            Sql = "ALTER TABLE Repertorio ALTER COLUMN Numero varchar(12) NULL"
            Dichiarazioni.DB.ExecQry(Sql)

            Sql = "ALTER TABLE Repertorio ALTER COLUMN Raccolta varchar(12) NULL"
            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " CREATE TABLE `DatiNuovi` ("
            Sql &= " `IDImport` long, "
            Sql &= " `SuperficieTotale` long, "
            Sql &= " `SuperficieConvenzionale` long, "
            Sql &= " `DataInizioValidita` varchar(8), "
            Sql &= " `DataFineValidita` varchar(8), "
            Sql &= " `DataCertificazione` varchar(8), "
            Sql &= " `CodiceStradaComunale` varchar(255), "
            Sql &= " `DatiNuovi_Id` varchar(255), "
            Sql &= " `Uiu_Id` varchar(255) "
            Sql &= " )"

            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " CREATE TABLE `Provvedimento` ("
            Sql &= " `IDImport` long, "
            Sql &= " `Data` varchar(8), "
            Sql &= " `Protocollo` varchar(255), "
            Sql &= " `DatiNuovi_Id` varchar(255) "
            Sql &= " )"

            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " CREATE TABLE `CodiceStradaNazionale` ("
            Sql &= " `IDImport` long, "
            Sql &= " `Comune` varchar(4), "
            Sql &= " `ProgStrada` varchar(20), "
            Sql &= " `DatiNuovi_Id` varchar(255) "
            Sql &= " )"

            Dichiarazioni.DB.ExecQry(Sql)

            ' A single ALTER adds all three columns: DatiAtto_Id, Pf_id and Pnf_Id.
            Sql = " ALTER TABLE DatiAtto ADD COLUMN DatiAtto_Id VarChar(255),Pf_id VarChar(255),Pnf_Id VarChar(255) "

            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " ALTER TABLE Repertorio ADD COLUMN DatiAtto_Id VarChar(255) "

            Dichiarazioni.DB.ExecQry(Sql)

        End Try

    End Sub

    ''' <summary>
    ''' Probes CAT_Planimetrie; on failure it creates the import and planimetry tables, a one-row
    ''' Sincronizzazione table and two flag columns on Identificativo.
    ''' </summary>
    Shared Sub ApplicaPlanimetrie()

        Dim Sql As String
        Dim TB As New DataTable

        Try

            Sql = " SELECT *  FROM  CAT_Planimetrie"

            Dichiarazioni.DB.ExecQry(Sql, TB)

        Catch ex As Exception

            Sql = " CREATE TABLE `CAT_PlanimetrieImport` ("
            Sql &= " `IDImport` long, "
            Sql &= " `DataImportazione` datetime, "
            Sql &= " `NumeroRighe` long, "
            Sql &= " CONSTRAINT `PK_PlanimetrieImport` PRIMARY KEY (`IDImport`)"
            Sql &= " )"

            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " CREATE TABLE `CAT_Planimetrie` ("
            Sql &= " `IDPlanimetria` long, "
            Sql &= " `fIDImport` long, "
            Sql &= " `Comune` VarChar(4), "
            Sql &= " `Campo1` VarChar(20), "
            Sql &= " `Identificativo` long, "
            Sql &= " `Sezione` VarChar(3), "
            Sql &= " `Foglio` VarChar(4), "
            Sql &= " `Numero` VarChar(5), "
            Sql &= " `Denominatore` VarChar(5), "
            Sql &= " `Subalterno` VarChar(5), "
            Sql &= " `NomeFile` VarChar(255), "
            Sql &= " CONSTRAINT `PK_Planimetrie` PRIMARY KEY (`IDPlanimetria`)"
            Sql &= " )"

            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " CREATE TABLE `Sincronizzazione` ("
            Sql &= " `CatastoPlanimetrieSincronizzati`  VarChar(1), "
            Sql &= " `CatastoDocfaSincronizzati`  VarChar(1) "
            Sql &= " )"

            Dichiarazioni.DB.ExecQry(Sql)

            ' Both sync flags start at 'N', the value written to every existing Identificativo row
            ' below.
            Sql = "INSERT INTO Sincronizzazione(CatastoPlanimetrieSincronizzati,CatastoDocfaSincronizzati) VALUES ('N','N')"

            Dichiarazioni.DB.ExecQry(Sql)

            Sql = " ALTER TABLE Identificativo ADD COLUMN IncrociaPlanimetria VarChar(1),IncrociaDocfa VarChar(1) "

            Dichiarazioni.DB.ExecQry(Sql)

            ' Existing Identificativo rows get 'N' in both new flags, matching the starting values
            ' of the Sincronizzazione flags.
            Sql = "UPDATE Identificativo SET IncrociaPlanimetria='N',IncrociaDocfa='N' "

            Dichiarazioni.DB.ExecQry(Sql)


        End Try

    End Sub

End Class
