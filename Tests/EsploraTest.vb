Imports System.IO
Imports System.Reflection
Imports LicenseManager
Imports Microsoft.Win32
Imports Tarsu
Imports Xunit

''' <summary>
''' I flussi di esempio importati come li importa il programma e, accanto, un piccolo database LeggiDocfa.
''' Flussi: 0 TARSU di Roma (12/345/1 e 12/346/3), 1 TARES di Milano (5/101/4), 2 TARSU successivo di Roma
''' (0012/0345/0/0001, la stessa unità del flusso 0, e 0007/0020/0002 senza superficie).
''' </summary>
Public Module DatiEsplorazione

    ''' <summary>
    ''' Builds a fresh program database and imports the three sample flows in this order. The tests
    ''' name units by Uiu_Id values such as 0-1 or 2-0, whose prefix is the flow's import id, so
    ''' reordering these calls would shift every expected id. The returned path is the new database
    ''' file, which DatabaseLeggiDocfa uses to place its own file.
    ''' </summary>
    Public Function DatabaseConFlussi() As String
        Dim database As String = DatabaseDiProva.NuovoDatabase()
        TarsuImport.EseguiImport(FileDati("DatiMetriciTarsu.xml"))
        TaresImport.EseguiImport(FileDati("DatiMetriciTares.xml"))
        TarsuImport.EseguiImport(FileDati("DatiMetriciTarsuRipetuto.xml"))
        Return database
    End Function

    ''' <summary>
    ''' LeggiDocfa.mdb in una cartella sotto quella che sta due livelli sopra il database del programma, dove
    ''' ProductConnection lo trova da sé quando nessuna connessione è salvata.
    ''' </summary>
    Public Function DatabaseLeggiDocfa(databaseTarsu As String) As String
        ' Takes the parent of the database's folder: for a database at a/prog/db.mdb the folder is
        ' a/prog, its parent is a, and the LeggiDocfa folder becomes a/LeggiDocfa.
        Dim cartella As String = Path.Combine(Directory.GetParent(Path.GetDirectoryName(databaseTarsu)).FullName, "LeggiDocfa")
        Directory.CreateDirectory(cartella)
        Dim file As String = Path.Combine(cartella, "LeggiDocfa.mdb")
        DatabaseDiProva.EseguiScript(file, FileDati("LeggiDocfa.sql"))
        DatabaseDiProva.EseguiScript(file, FileDati("LeggiDocfaProva.sql"))
        ' CreateSubKey opens the product's key, creating it if absent, and DeleteValue with False
        ' raises no error when no connection is saved. The LeggiDocfa connection then has to be
        ' found by its location, and the products' connections are initialized only after the
        ' value is gone.
        Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig).DeleteValue(ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiDocfa).ConnectionRegistryName, False)
        Dichiarazioni.InizializzaConnessioneDatabaseProdotti()
        Return file
    End Function

    ''' <summary>I valori di una colonna, in ordine.</summary>
    Public Function Colonna(dt As DataTable, nome As String) As String()
        ' Turns every cell into text, so DBNull becomes "", and sorts ordinally, keeping
        ' duplicates. Assertions therefore don't depend on the query's row order: rows 2-0, 0-1,
        ' 0-0 give {"0-0", "0-1", "2-0"}. Expected arrays must be written in that same ordinal
        ' order.
        Return dt.Rows.Cast(Of DataRow)().Select(Function(r) r(nome).ToString).OrderBy(Function(x) x, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>Un file eseguibile con il contenuto dato (uno script di shell al posto di un programma).</summary>
    Public Sub ScriviEseguibile(file As String, contenuto As String)
        ' Runs chmod +x without a shell on the quoted path and waits for it to exit, so the file
        ' is executable before the caller launches it; a chmod command must be reachable.
        IO.File.WriteAllText(file, contenuto)
        Process.Start(New ProcessStartInfo("chmod", "+x """ & file & """") With {.UseShellExecute = False}).WaitForExit()
    End Sub

End Module

''' <summary>
''' La finestra Esplora dati sui flussi importati: ricerca e dettaglio di fabbricati e soggetti, riepiloghi, CSV,
''' azioni verso GEDAT e i visualizzatori DOCFA e planimetrie.
''' </summary>
Public Class EsploraTest

    ''' <summary>
    ''' Each row sets one filter and lists the expected Uiu_Id values, space-separated and in
    ''' ordinal order; the second row combines foglio, numero and subalterno with duplicate removal.
    ''' Flows 0 and 2 hold the same unit, written with and without leading zeros, so removing
    ''' duplicates leaves only 2-0 from the later flow. Denominatore "0" matches only flow 2.
    ''' </summary>
    <Theory>
    <InlineData("12", "", "", "", "", "", "", "", "", "", False, "0-0 0-1 2-0")>
    <InlineData("12", "345", "", "1", "", "", "", "", "", "", True, "2-0")>
    <InlineData("", "", "0", "", "", "", "", "", "", "", False, "2-0")>
    <InlineData("", "", "", "", "popolo", "", "", "", "", "", False, "0-1")>
    <InlineData("", "", "", "", "", "50", "96", "", "", "", False, "0-0 1-0")>
    <InlineData("", "", "", "", "", "", "", "C0", "", "", False, "0-1 2-1")>
    <InlineData("", "", "", "", "", "", "", "", "4", "", False, "2-1")>
    <InlineData("", "", "", "", "", "", "", "", "", "1", False, "1-0")>
    Public Sub RicercaFabbricati_OgniFiltroRestringe(foglio As String, numero As String, denominatore As String, subalterno As String, indirizzo As String,
                                                      supDa As String, supA As String, categoria As String, raggruppamento As String, flusso As String,
                                                      rimuoviDoppioni As Boolean, attesi As String)
        DatabaseConFlussi()
        ' The first argument stays empty and the last two stay False and 0; the surface-less
        ' filter is covered on its own by RicercaFabbricati_SuperficieVuota.
        Dim trovati As DataTable = New TarsuEsplora().FabbricatoRicerca("", foglio, numero, denominatore, subalterno, indirizzo, supDa, supA, categoria,
                                                                        raggruppamento, flusso, rimuoviDoppioni, False, 0)
        Assert.Equal(attesi.Split(" "c), Colonna(trovati, "Uiu_Id"))
    End Sub

    <Fact>
    Public Sub RicercaFabbricati_SuperficieVuota()
        DatabaseConFlussi()
        ' Only the thirteenth argument is set: True keeps units without a surface, and among the
        ' three flows only 2-1 has none.
        Dim trovati As DataTable = New TarsuEsplora().FabbricatoRicerca("", "", "", "", "", "", "", "", "", "", "", False, True, 0)
        Assert.Equal({"2-1"}, Colonna(trovati, "Uiu_Id"))
    End Sub

    <Fact>
    Public Sub RicercaFabbricati_TotaliDettaglioECsv()
        DatabaseConFlussi()
        Dim esplora As New TarsuEsplora
        ' With every filter empty and duplicate removal on, 0-0 drops out because 2-0 is the same
        ' unit in the later flow, leaving four rows.
        Dim trovati As DataTable = esplora.FabbricatoRicerca("", "", "", "", "", "", "", "", "", "", "", True, False, 0)
        Assert.Equal({"0-1", "1-0", "2-0", "2-1"}, Colonna(trovati, "Uiu_Id"))
        ' Select returns an array, so indexing it with 0 throws when 2-0 is missing, and the test
        ' fails before the column checks.
        Dim fabbricato As DataRow = trovati.Select("Uiu_Id='2-0'")(0)
        ' TotAmb somma gli ambienti A, B, C e H.
        Assert.Equal({"98", "89", "85", "", "4", "VIA GARIBALDI 10"}, {"Superficie", "TotAmb", "TotA", "TotB", "TotH", "IndirizzoFabbricato"}.Select(Function(c) fabbricato(c).ToString))

        ' Metric rows of unit 0-0, compared as the sorted list of their environment letters.
        Dim metrici As DataTable = esplora.FabbricatiDatiMetriciRicerca("0-0")
        Assert.Equal({"A", "B", "D"}, Colonna(metrici, "Ambiente"))
        Assert.Equal("Vani principali", metrici.Select("Ambiente='A'")(0)("DescrizioneAmbiente"))
        ' Holders of unit 0-1, a non-natural person; the first row carries the denomination and
        ' the comune name.
        Dim intestatari As DataTable = esplora.FabbricatiSoggettiRicerca("0-1")
        Assert.Equal("BOTTEGA ESEMPIO SRL", intestatari.Rows(0)("Denominazione"))
        Assert.Equal("ROMA", intestatari.Rows(0)("comune"))
        ' Le griglie nascondono Soggetti_Id per nome.
        Assert.Contains("Soggetti_Id", intestatari.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))

        ' Exports the four de-duplicated rows found above. The file has five lines, one more than
        ' the rows. Data lines are semicolon-separated, with Uiu_Id first and the category second.
        Dim csv As String = Path.Combine(NuovaCartella(), "Fabbricati.csv")
        ' A statement can't begin with New, hence Call; the export type selects the Fabbricati
        ' layout for the columns.
        Call New frmEsportCSV With {.DatiExport = trovati, .TipoEsportDati = frmEsportCSV.TipoEsport.Fabbricati}.EsportaCSV(csv)
        Dim righe As String() = IO.File.ReadAllLines(csv)
        Assert.Equal(5, righe.Length)
        Assert.Contains(righe, Function(r) r.StartsWith("2-0;A02;") AndAlso r.Contains(";VIA GARIBALDI 10;"))
    End Sub

    ''' <summary>
    ''' Each row sets one filter, and "Tutti" applies no person-type filter. The lowercase fragment
    ''' "ross" shows that the denomination matches on part of the text. Expected codes are
    ''' space-separated and in ordinal order.
    ''' </summary>
    <Theory>
    <InlineData("RSSMRA70A01H501U", "", "", "", "", "Tutti", "", "RSSMRA70A01H501U")>
    <InlineData("", "ross", "", "", "", "Tutti", "", "RSSMRA70A01H501U")>
    <InlineData("", "", "ANNA", "15/05/1975", "", "Tutti", "", "VRDNNA75E55F839K")>
    <InlineData("", "", "", "", "napoli", "Tutti", "", "VRDNNA75E55F839K")>
    <InlineData("", "", "", "", "", "Persone giuridiche", "", "01234567890")>
    <InlineData("", "", "", "", "", "Persone fisiche", "", "BNCLRA80A41F205X RSSMRA70A01H501U VRDNNA75E55F839K")>
    <InlineData("", "", "", "", "", "Tutti", "1", "BNCLRA80A41F205X")>
    <InlineData("", "", "", "", "", "Persone fisiche", "0", "RSSMRA70A01H501U")>
    Public Sub RicercaSoggetti_OgniFiltroRestringe(cf As String, denominazione As String, nome As String, nascita As String, comune As String,
                                                    tipoPersona As String, flusso As String, attesi As String)
        DatabaseConFlussi()
        ' Arguments pass through in the order of the InlineData columns; flusso "1" keeps only
        ' subjects of flow 1, and flusso "0" with "Persone fisiche" leaves one.
        Dim trovati As DataTable = New TarsuEsplora().SoggettiRicerca(cf, denominazione, nome, nascita, comune, tipoPersona, flusso)
        Assert.Equal(attesi.Split(" "c), Colonna(trovati, "CF"))
    End Sub

    <Fact>
    Public Sub Soggetto_FabbricatiPersonaFisicaEGiuridica()
        DatabaseConFlussi()
        Dim esplora As New TarsuEsplora
        ' The natural-person lookup takes code, surname, name, sex code, birth date and comune
        ' code. It finds the subject's units in flows 0 and 2, which are the same unit imported
        ' twice.
        Dim fabbricati As DataTable = esplora.SoggettiFabbricatiRicerca(False, "RSSMRA70A01H501U", "ROSSI", "MARIO", "1", "01/01/1970", "H501")
        Assert.Equal({"0-0", "2-0"}, Colonna(fabbricati, "Uiu_Id"))
        Assert.Equal("90", fabbricati.Select("Uiu_Id='0-0'")(0)("TotAmb").ToString)
        ' With True the lookup is for a non-natural person, and name, sex and birth date stay
        ' empty.
        Assert.Equal({"0-1"}, Colonna(esplora.SoggettiFabbricatiRicerca(True, "01234567890", "BOTTEGA ESEMPIO SRL", "", "", "", "H501"), "Uiu_Id"))
    End Sub

    <Fact>
    Public Sub Riepiloghi_FabbricatoESoggetto()
        DatabaseConFlussi()
        Dim esplora As New TarsuEsplora

        ' Writes the building summary to an HTML file and returns its path; for an unknown id it
        ' returns an empty string instead.
        Dim file As String = esplora.FabbricatoStampaDettaglio("0-0")
        Assert.EndsWith("riepfabb.html", file)
        Dim testo As String = IO.File.ReadAllText(file)
        For Each atteso In {"RIEPILOGO FABBRICATO", "VIA GARIBALDI 10", "Vani accessori a servizio diretto", "RSSMRA70A01H501U"}
            Assert.Contains(atteso, testo)
        Next
        ' Un fabbricato che non c'è: nessun riepilogo.
        Assert.Equal("", esplora.FabbricatoStampaDettaglio("9-9"))

        ' Same identity arguments as the natural-person lookup. Splitting on the marker yields one
        ' piece more than its occurrences, hence the subtraction.
        file = esplora.SoggettoStampaDettaglio(False, "RSSMRA70A01H501U", "ROSSI", "MARIO", "1", "01/01/1970", "H501")
        Assert.EndsWith("riepsogg.html", file)
        testo = IO.File.ReadAllText(file)
        Assert.Contains("RIEPILOGO SOGGETTO", testo)
        ' Un blocco per fabbricato posseduto, ciascuno con i suoi dati metrici.
        Assert.Equal(2, testo.Split({"-DATI FABBRICATO:"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("Altri vani coperti", testo)

        ' Una persona fisica senza sesso nei dati ha il suo riepilogo.
        Dichiarazioni.DB.ExecQry("UPDATE Pf SET Sesso=NULL WHERE CF='BNCLRA80A41F205X'")
        ' Sex is passed as an empty string after the stored value was set to Null; the summary
        ' must still reach its building block.
        testo = IO.File.ReadAllText(esplora.SoggettoStampaDettaglio(False, "BNCLRA80A41F205X", "BIANCHI", "LAURA", "", "01/01/1980", "F205"))
        Assert.Contains("-DATI FABBRICATO:", testo)
    End Sub

    <Fact>
    Public Sub CruscottoAccertamento_DaUnIntestatario_ArrivaAlComandiDelGedatCollegato()
        DatabaseConFlussi()
        ' The fake executable lives in a fresh folder, and the command file is read back from that
        ' same folder.
        Dim cartella As String = NuovaCartella()
        Dim gedat As String = Path.Combine(cartella, "Gedat.exe")
        ScriviEseguibile(gedat, "#!/bin/sh" & vbLf & "exit 0" & vbLf)
        ' Keeps the current link value, which SaveProductLink overwrites, so the Finally block can
        ' restore it.
        Dim chiave As RegistryKey = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        Dim precedente As Object = chiave.GetValue("LinkGedat")
        ProductLink.SaveProductLink(ProductInfo.ProductType.Gedat, gedat)
        Try
            Using frm As New frmEsploraTarsu
                frm.Show()
                ' Find with True searches nested containers too, and index 0 takes the first
                ' match.
                Dim fabbricati As DataGridView = CType(frm.Controls.Find("grdFabbricati", True)(0), DataGridView)
                ' The search for 12/346/3 returns unit 0-1 only, so row 0 is that unit.
                Fn.GrigliaRiempi(fabbricati, New TarsuEsplora().FabbricatoRicerca("", "12", "346", "", "3", "", "", "", "", "", "", False, False, 0))
                fabbricati.Rows(0).Selected = True
                ' Loads the holders of the selected building into grdFabbricatiSoggetti, so a row
                ' must be selected first.
                frm.FabbricatiSoggettiCerca()

                ' Il clic destro su un intestatario lascia la sua riga nel Tag del menu.
                Dim menu As ContextMenuStrip = CType(Membro(frm, "ctxMenuFabbricatiSoggetti"), ContextMenuStrip)
                menu.Tag = CType(frm.Controls.Find("grdFabbricatiSoggetti", True)(0), DataGridView).Rows(0)
                Dim voce As ToolStripItem = CType(Membro(frm, "tsitmInviaCruscottoAccertamento"), ToolStripItem)
                ' The private handler is invoked through reflection with the menu as sender and
                ' the item as the clicked one, as a real click would do. It writes one command
                ' line to FILE_COMANDI, which is read back from the executable's folder.
                GetType(frmEsploraTarsu).GetMethod("ctxMenuFabbricatiSoggetti_ItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {menu, New ToolStripItemClickedEventArgs(voce)})
                ' Quattordici valori: modulo, soggetto e fabbricato selezionato.
                Assert.Equal("Accertamento,5,01234567890,BOTTEGA ESEMPIO SRL,,,,12,346,,3,PIAZZA DEL POPOLO 2,,C01,",
                             IO.File.ReadAllLines(Path.Combine(cartella, ProductLink.FILE_COMANDI))(0))

                ' Dalla scheda soggetti: i fabbricati mostrati sono del soggetto selezionato, non di un altro cliccato col destro.
                frm.SoggettiCerca()
                Dim soggetti As DataGridView = CType(frm.Controls.Find("grdSoggetti", True)(0), DataGridView)
                Dim rossi As DataGridViewRow = soggetti.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("CF").Value.ToString = "RSSMRA70A01H501U")
                rossi.Selected = True
                ' Fills the buildings grid for the selected subject, not for the row later put in
                ' the menu's Tag.
                frm.SoggettiFabbricatiCerca()
                Dim menuSoggetti As ContextMenuStrip = CType(Membro(frm, "ctxMenuSoggetti"), ContextMenuStrip)
                Dim inviaSoggetto As MethodInfo = GetType(frmEsploraTarsu).GetMethod("ctxMenuSoggetti_ItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim voceSoggetti As ToolStripItem = CType(Membro(frm, "tsitmSoggettiCruscottoAccertamento"), ToolStripItem)
                menuSoggetti.Tag = rossi
                inviaSoggetto.Invoke(frm, {menuSoggetti, New ToolStripItemClickedEventArgs(voceSoggetti)})
                ' The pattern checks module, code, surname, an empty field and name, then only
                ' that some later field ends in 345.
                Assert.Matches("^Accertamento,5,RSSMRA70A01H501U,ROSSI,,MARIO,.*345,", IO.File.ReadAllLines(Path.Combine(cartella, ProductLink.FILE_COMANDI))(0))
                ' A different subject in the Tag while the grid still shows the selected one's
                ' units: the building fields of the expected line stay empty.
                menuSoggetti.Tag = soggetti.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("CF").Value.ToString = "BNCLRA80A41F205X")
                inviaSoggetto.Invoke(frm, {menuSoggetti, New ToolStripItemClickedEventArgs(voceSoggetti)})
                Assert.Equal("Accertamento,5,BNCLRA80A41F205X,BIANCHI,,LAURA,,,,,,,,,", IO.File.ReadAllLines(Path.Combine(cartella, ProductLink.FILE_COMANDI))(0))
            End Using

        Finally
            ' Deletes first, then restores only a value that existed, so a run that started
            ' without the link ends without it.
            chiave.DeleteValue("LinkGedat", False)
            If precedente IsNot Nothing Then chiave.SetValue("LinkGedat", precedente)
        End Try
    End Sub

    ''' <summary>
    ''' Looks the member up as a property, public or not. If the name is not a property, GetProperty
    ''' returns Nothing and the GetValue call throws NullReferenceException.
    ''' </summary>
    Private Shared Function Membro(frm As Form, nome As String) As Object
        Return GetType(frmEsploraTarsu).GetProperty(nome, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm)
    End Function

    <Fact>
    Public Sub VisualizzatoreDocfa_DocfaSchedeEPdf()
        ' The LeggiDocfa database is placed from the path of the program database built and filled
        ' just before.
        Dim leggiDocfa As String = DatabaseLeggiDocfa(DatabaseConFlussi())
        Dim docfa As New Docfa

        Dim trovati As DataTable = docfa.CercaDocfaImmobile("", "12", "345", "", "1")
        Assert.Equal({"RM0012345"}, Colonna(trovati, "fIDDocfa"))
        Assert.Equal("Variazione", trovati.Rows(0)("DescrizioneVariazione"))
        ' The first argument is the column list. The last one joins import id 1 and the DOCFA id
        ' with a hyphen, the same pair MostraPDFDocfa takes separately.
        Dim schede As DataTable = docfa.RicercaPlanimetrie("Schede.fIDImport,DatiCensuari.Foglio,Schede.NomeFilePlanimetrico,Schede.NumeroScheda", "", "1-RM0012345")
        Assert.Equal({"RM0012345"}, Colonna(schede, "NomeFilePlanimetrico"))

        ' Genera PDF: senza il .DAT nell'archivio di LeggiDocfa lo dice.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() docfa.MostraPDFDocfa("1", "RM0012345"))
        Assert.Contains("Impossibile trovare il file", ex.Message)

        ' The lookup reads Archivio/<import id> beside LeggiDocfa.mdb, and writing the .DAT there
        ' lets the second call get past the missing-file error.
        Dim archivio As String = Path.Combine(Path.GetDirectoryName(leggiDocfa), "Archivio", "1")
        Directory.CreateDirectory(archivio)
        IO.File.WriteAllText(Path.Combine(archivio, "RM0012345.DAT"), "DOCFA di prova")
        ' Where no Windows shell can run the batch file, Win32Exception is caught. The copied file
        ' and the batch file are checked afterwards, so they are written before the launch.
        Try
            docfa.MostraPDFDocfa("1", "RM0012345")
        Catch esecuzione As ComponentModel.Win32Exception
            ' Eseguire il file batch è compito della shell di Windows.
        End Try
        ' The .DAT is copied into Temp under the program folder, next to a batch file naming the
        ' PDF tool and the copied file.
        Dim temp As String = Path.Combine(DatabaseDiProva.CartellaProgramma, "Temp")
        Assert.Equal("DOCFA di prova", IO.File.ReadAllText(Path.Combine(temp, "RM0012345.DAT")))
        Assert.Contains(Directory.GetFiles(temp, "*.bat").Select(Function(f) IO.File.ReadAllText(f)),
                        Function(t) t.Contains("DocfaPDF.exe") AndAlso t.Contains("RM0012345.DAT"))
    End Sub

    <Fact>
    Public Sub VisualizzatorePlanimetrie_ElencoEVisualizzatoreDiImmagini()
        DatabaseDiProva.NuovoDatabase()
        Dim flusso As String = FileDati(Path.Combine("Planimetrie", "Planimetrie.dat"))
        ' The import takes the flow's folder and the flow file.
        Call New Planimetrie().EseguiImport(Path.GetDirectoryName(flusso), flusso)
        Dim elenco As DataTable = Planimetrie.Ricerca("", "12", "345", "1")
        Assert.Equal({"PLN0001001"}, Colonna(elenco, "NomeFile"))
        ' With "A" as first argument, the same foglio, numero and subalterno find nothing.
        Assert.Equal(0, Planimetrie.Ricerca("A", "12", "345", "1").Rows.Count)
        Dim idFlusso As String = elenco.Rows(0)("fIDImport").ToString

        ' Il visualizzatore di Windows si cerca sul PATH: qui uno script che annota gli argomenti ricevuti.
        Dim cartella As String = NuovaCartella()
        Dim annotati As String = Path.Combine(cartella, "argomenti.txt")
        ' The script writes its arguments to a .tmp file and then renames it, so the file appears
        ' complete and the loop below never reads it half written.
        ScriviEseguibile(Path.Combine(cartella, "rundll32.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & annotati & ".tmp""; mv """ & annotati & ".tmp"" """ & annotati & """" & vbLf)
        Dim percorso As String = Environment.GetEnvironmentVariable("PATH")
        ' The folder goes first on PATH so this script is found before any other program of that
        ' name.
        Environment.SetEnvironmentVariable("PATH", cartella & Path.PathSeparator & percorso)
        Try
            Call New Planimetrie().MostraPlanimetria(idFlusso, "PLN0001001")
            ' MostraPlanimetria can return before the script has run, so the loop polls every 50
            ' ms for up to ten seconds; if the file never appears, ReadAllText throws and the test
            ' fails.
            Dim limite As Date = Now.AddSeconds(10)
            While Not IO.File.Exists(annotati) AndAlso Now < limite
                Threading.Thread.Sleep(50)
            End While
            Dim argomenti As String = IO.File.ReadAllText(annotati).Trim()
            Assert.Contains("shimgvw.dll,ImageView_Fullscreen ", argomenti)
            ' The last argument is the archived image, named after the file with the .001
            ' extension.
            Assert.EndsWith("PLN0001001.001", argomenti)

            Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Call New Planimetrie().MostraPlanimetria(idFlusso, "PLN0009999"))
            Assert.Contains("non trovato", ex.Message)
        Finally
            ' Restores PATH even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", percorso)
        End Try
    End Sub

End Class
