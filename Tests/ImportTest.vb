Imports System.IO
Imports System.Windows.Forms
Imports Tarsu
Imports Xunit

''' <summary>
''' Import dei flussi Dati Metrici TARSU/TARES e dei flussi planimetrie, riepilogo ed eliminazione dei flussi,
''' sui file di esempio di Dati\.
''' </summary>
Public Class ImportTest

    ''' <summary>
    ''' Every table a metric flow fills; after all flows are deleted, each of them must be empty.
    ''' </summary>
    Private Shared ReadOnly TabelleFlusso As String() = {"DatiRichiesta", "DatiOut", "Uiu", "Identificativo", "Indirizzo", "Ubicazione",
        "DatiMetrici", "Soggetti", "Pf", "Pnf", "DatiAtto", "Repertorio", "EsitiAgenzia", "EsitiComune", "Quadratura", "Riepilogo",
        "DatiNuovi", "Provvedimento", "CodiceStradaNazionale"}

    ''' <summary>
    ''' ExecQry fills the table passed to it, and the helper returns it.
    ''' </summary>
    Private Shared Function Leggi(sql As String) As DataTable
        Dim dt As New DataTable
        Dichiarazioni.DB.ExecQry(sql, dt)
        Return dt
    End Function

    ''' <summary>
    ''' The default condition keeps the WHERE clause valid when none is given: Conta("Uiu") runs
    ''' SELECT COUNT(*) FROM Uiu WHERE 1=1. Table and condition are pasted into the SQL as they are.
    ''' </summary>
    Private Shared Function Conta(tabella As String, Optional condizione As String = "1=1") As Integer
        Return CInt(Leggi("SELECT COUNT(*) FROM " & tabella & " WHERE " & condizione).Rows(0)(0))
    End Function

    <Fact>
    Public Sub DatiMetriciTarsu_ImportatoPoiRifiutato()
        DatabaseDiProva.NuovoDatabase()
        ' Both sync flags are set to 'S' before the import, so the later check shows that the
        ' import reset them to 'N'.
        Dichiarazioni.DB.ExecQry("UPDATE Sincronizzazione SET CatastoPlanimetrieSincronizzati='S',CatastoDocfaSincronizzati='S'")
        Dim file As String = FileDati("DatiMetriciTarsu.xml")
        Dim id As String = "", mess As String = ""

        ' Before the import the file is accepted; afterwards the same file is reported as
        ' Importato, and id is set to the existing flow's id.
        Assert.Equal(TarsuImport.StatoControllo.Ok, TarsuImport.ControllaFile(id, file, mess))
        TarsuImport.EseguiImport(file)

        ' The request row keeps the start date as text in dd/mm/yyyy form, and type 1 for TARSU,
        ' while a TARES flow gets type 2.
        Dim richiesta As DataRow = Leggi("SELECT IDImport,DataIniziale,fIDTipoImport FROM DatiRichiesta").Rows(0)
        Assert.Equal("01/03/2012", richiesta("DataIniziale").ToString)
        Assert.Equal("1", richiesta("fIDTipoImport").ToString)
        Dim idFlusso As String = richiesta("IDImport").ToString
        Assert.Equal(2, Conta("Uiu"))
        Assert.Equal(5, Conta("DatiMetrici"))
        Assert.Equal(1, Conta("Pf", "Cognome='ROSSI'"))
        Assert.Equal(1, Conta("Pnf", "Denominazione='BOTTEGA ESEMPIO SRL'"))
        Assert.Equal(2, Conta("Repertorio"))
        ' Le chiavi di relazione portano davanti l'id del flusso.
        Assert.Equal(3, Conta("DatiMetrici", "Uiu_Id=(SELECT Uiu_Id FROM Identificativo WHERE Numero='345')"))
        Assert.StartsWith(idFlusso & "-", Leggi("SELECT Uiu_Id FROM Uiu").Rows(0)(0).ToString)
        ' Every Identificativo row must hold 'N' in both cross flags; a Null also counts as a
        ' failure.
        Assert.Equal(0, Conta("Identificativo", "IncrociaPlanimetria<>'N' OR IncrociaDocfa<>'N' OR IncrociaPlanimetria IS NULL"))
        Assert.Equal(1, Conta("Sincronizzazione", "CatastoPlanimetrieSincronizzati='N' AND CatastoDocfaSincronizzati='N'"))

        Assert.Equal(TarsuImport.StatoControllo.Importato, TarsuImport.ControllaFile(id, file, mess))
        Assert.Equal(idFlusso, id)
    End Sub

    <Fact>
    Public Sub DatiMetriciTares_ImportatoConDatiNuoviPoiRifiutato()
        DatabaseDiProva.NuovoDatabase()
        Dim file As String = FileDati("DatiMetriciTares.xml")
        Dim id As String = "", mess As String = ""

        Assert.Equal(TaresImport.StatoControllo.Ok, TaresImport.ControllaFile(id, file, mess))
        TaresImport.EseguiImport(file)

        Assert.Equal("2", Leggi("SELECT fIDTipoImport FROM DatiRichiesta").Rows(0)(0).ToString)
        ' The new surface sits in DatiNuovi, linked to the flow's single Uiu, and the
        ' provvedimento is linked to that DatiNuovi row.
        Assert.Equal(1, Conta("DatiNuovi", "SuperficieConvenzionale=62 AND Uiu_Id=(SELECT Uiu_Id FROM Uiu)"))
        Assert.Equal(1, Conta("Provvedimento", "Protocollo='MI0123456' AND DatiNuovi_Id=(SELECT DatiNuovi_Id FROM DatiNuovi)"))
        Assert.Equal(1, Conta("CodiceStradaNazionale", "ProgStrada='4567'"))
        Assert.Equal(2, Conta("DatiMetrici"))

        Assert.Equal(TaresImport.StatoControllo.Importato, TaresImport.ControllaFile(id, file, mess))
    End Sub

    <Fact>
    Public Sub DatiMetrici_InserimentoFallito_NonLasciaNullaDelFlusso()
        DatabaseDiProva.NuovoDatabase()
        ' Senza la tabella Pf l'inserimento si ferma a metà file, dopo DatiRichiesta e Uiu.
        Dichiarazioni.DB.ExecQry("DROP TABLE Pf")
        Dim file As String = FileDati("DatiMetriciTarsu.xml")
        ' Both importers must fail on the missing table.
        Assert.ThrowsAny(Of Exception)(Sub() TarsuImport.EseguiImport(file))
        Assert.ThrowsAny(Of Exception)(Sub() TaresImport.EseguiImport(FileDati("DatiMetriciTares.xml")))
        ' Neither the request row nor the unit rows written before the failure remain, so the
        ' whole flow is undone.
        Assert.Equal(0, Conta("DatiRichiesta"))
        Assert.Equal(0, Conta("Uiu"))
        Dim id As String = "", mess As String = ""
        ' With nothing recorded, the same file is still accepted for another attempt.
        Assert.Equal(TarsuImport.StatoControllo.Ok, TarsuImport.ControllaFile(id, file, mess))
    End Sub

    <Fact>
    Public Sub FileNonDatiMetrici_NonImportabileConMotivo()
        DatabaseDiProva.NuovoDatabase()
        Dim file As String = FileDati("NonDatiMetrici.xml")
        Dim id As String = "", messTarsu As String = "", messTares As String = ""

        ' A file that is not a metric flow is refused by both importers, and each gives a
        ' non-empty reason.
        Assert.Equal(TarsuImport.StatoControllo.FileNonImportabile, TarsuImport.ControllaFile(id, file, messTarsu))
        Assert.Equal(TaresImport.StatoControllo.FileNonImportabile, TaresImport.ControllaFile(id, file, messTares))
        Assert.NotEqual("", messTarsu)
        Assert.NotEqual("", messTares)
    End Sub

    <Fact>
    Public Sub RiepilogoFlussi_MostraEdEliminaIFlussi()
        DatabaseDiProva.NuovoDatabase()
        TarsuImport.EseguiImport(FileDati("DatiMetriciTarsu.xml"))
        TaresImport.EseguiImport(FileDati("DatiMetriciTares.xml"))
        Dim plan As String = FileDati(Path.Combine("Planimetrie", "Planimetrie.dat"))
        Call New Planimetrie().EseguiImport(Path.GetDirectoryName(plan), plan)

        ' The summary form counts metric flows and planimetry flows on separate labels: two and
        ' one.
        Using frm As New frmRiepilogoFlussi
            frm.CaricaRiepilogo()
            Assert.Equal("2", frm.Controls.Find("lblNumeroFlussiImportati", True)(0).Text)
            Assert.Equal("1", frm.Controls.Find("lblTracciatoPlanimetriNumeroFlussi", True)(0).Text)
        End Using

        ' The summary has one row per metric flow, told apart here by comune.
        Dim riepilogo As DataTable = New TarsuEsplora().OttieniRiepilogoFlussi()
        Dim tarsu As DataRow = riepilogo.Select("comune='ROMA'")(0)
        Assert.Equal("Dati Metrici TARSU", tarsu("DescrizioneTipoImport").ToString)
        Assert.Equal("01/03/2012", tarsu("DataIniziale").ToString)
        Assert.Equal("Dati Metrici TARES", riepilogo.Select("comune='MILANO'")(0)("DescrizioneTipoImport").ToString)

        ' Deleting each flow by its IDImport must empty every flow table and leave the summary
        ' empty.
        For Each riga As DataRow In riepilogo.Rows
            Call New TarsuEsplora().EliminaFlusso(riga("IDImport").ToString)
        Next
        For Each tabella As String In TabelleFlusso
            Assert.Equal(0, Conta(tabella))
        Next
        Assert.Equal(0, New TarsuEsplora().OttieniRiepilogoFlussi().Rows.Count)
    End Sub

    ''' <summary>Un file già in lista, scelto di nuovo dalla finestra di dialogo, non viene aggiunto una seconda volta.</summary>
    <Fact>
    Public Sub FinestreDatiMetrici_RiconosconoUnFileGiaInLista()
        Dim file As String = FileDati("DatiMetriciTarsu.xml")
        Using tarsu As New frmImportDatiMetriciTarsu, tares As New frmImportDatiMetriciTares
            For Each frm As Form In New Form() {tarsu, tares}
                Dim lista As ListView = CType(frm.Controls.Find("lstFileImport", True)(0), ListView)
                ' The columns are file name, folder, status and an empty last one.
                lista.Items.Add(New ListViewItem(New String() {Path.GetFileName(file), Path.GetDirectoryName(file), "Non importato", ""}))
            Next
            Assert.True(tarsu.ControllaSeFilePresente(file))
            Assert.True(tares.ControllaSeFilePresente(file))
            ' Another file in the same folder is not taken for the listed one.
            Assert.False(tarsu.ControllaSeFilePresente(FileDati("DatiMetriciTares.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub Planimetrie_ImportateCopiateEdEliminate()
        Dim database As String = DatabaseDiProva.NuovoDatabase()
        Dim file As String = FileDati(Path.Combine("Planimetrie", "Planimetrie.dat"))

        Dim pl As New Planimetrie
        pl.EseguiImport(Path.GetDirectoryName(file), file)

        ' The flow summary records two rows and today's date in short form.
        Dim flusso As DataRow = Planimetrie.RicercaRiepilogoFlussi("IDImport,DataImportazione,NumeroRighe", "DataImportazione").Rows(0)
        Assert.Equal("2", flusso("NumeroRighe").ToString)
        Assert.Equal(Date.Today.ToShortDateString, flusso("DataImportazione").ToString)
        Dim idFlusso As String = flusso("IDImport").ToString
        Assert.Equal(1, Conta("CAT_Planimetrie", "Identificativo=1002 AND Subalterno='3' AND NomeFile='PLN0001002' AND fIDImport=" & idFlusso))
        ' The images are copied into NOME_CARTELLA_ARCHIVIO/<flow id> beside the database, three
        ' files in all.
        Dim archivio As String = Path.Combine(Path.GetDirectoryName(database), Planimetrie.NOME_CARTELLA_ARCHIVIO, idFlusso)
        Assert.True(IO.File.Exists(Path.Combine(archivio, "PLN0001001.001")))
        Assert.Equal(3, Directory.GetFiles(archivio).Length)

        ' Removes both the planimetry rows and the flow's summary entry.
        Planimetrie.EliminaFlusso(idFlusso)
        Assert.Equal(0, Conta("CAT_Planimetrie"))
        Assert.Equal(0, Planimetrie.RicercaRiepilogoFlussi("IDImport", "").Rows.Count)
    End Sub

    <Fact>
    Public Sub Planimetrie_RigaNonMemorizzabileAnnullaIlFlusso()
        DatabaseDiProva.NuovoDatabase()
        Dim cartella As String = DatabaseDiProva.NuovaCartella()
        Dim file As String = Path.Combine(cartella, "Planimetrie.dat")
        ' L'identificativo della seconda riga non è un numero.
        IO.File.WriteAllText(file, "H501|PLN|1001||12|345||1|PLN0001001" & vbLf & "H501|PLN|X1002||12|346||3|PLN0001002" & vbLf)

        ' The import aborts with a message naming the failing line.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Call New Planimetrie().EseguiImport(cartella, file))
        Assert.Contains("riga 2", ex.Message)
        Assert.Equal(0, Conta("CAT_Planimetrie"))
        Assert.Equal(0, Conta("CAT_PlanimetrieImport"))
    End Sub

End Class
