''' <summary>
''' Builds the search queries and HTML summaries for buildings (Uiu) and for the natural persons
''' (Pf) and legal entities (Pnf) linked to them, over tables whose rows carry the import flow id
''' IDImport. Each search method starts from a "WHERE 1=1" base, appends one AND clause per
''' non-empty filter, and hands the SQL to DB.ExecQry, which fills a DataTable. The queries use
''' Access SQL: IIf, IsNumeric, CLng, &amp; for string joins and parenthesised nested JOINs.
''' FabbricatoStampaDettaglio chains FabbricatoOttieniInfo, FabbricatiDatiMetriciRicerca and
''' FabbricatiSoggettiRicerca. SoggettoStampaDettaglio chains SoggettoDettaglio,
''' SoggettiFabbricatiRicerca (itself built on SoggettiOttieniUiuId) and
''' FabbricatiDatiMetriciRicerca for each building. The HTML goes to fixed file names in a Temp
''' folder beside the entry assembly, so each call overwrites the previous summary of the same kind.
''' </summary>
Public Class TarsuEsplora

    ''' <summary>
    ''' Writes an HTML summary of building uiu: identity, address, room measurements and co-owners.
    ''' It returns the file path, or "" when FabbricatoOttieniInfo finds no row. The file is created
    ''' and its head written before that lookup, so a miss still leaves riepfabb.html truncated to
    ''' the opening lines.
    ''' </summary>
    Public Function FabbricatoStampaDettaglio(uiu As String) As String

        ' File.CreateText fails when the target folder does not exist, so the Temp folder is
        ' created on first use.
        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\") Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\")
        End If

        ' CreateText truncates any earlier riepfabb.html and writes UTF-8, which agrees with the
        ' charset declared in the meta tag below.
        Dim file As System.IO.StreamWriter = System.IO.File.CreateText(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\riepfabb.html")
        file.WriteLine("<html>")
        file.WriteLine("<head><meta http-equiv='Content-Type' content='text/html;charset=utf-8' /> ")
        file.WriteLine("<style>")
        file.WriteLine(".testo{font-size:13px;width:720px;}")
        file.WriteLine("</style>")
        file.WriteLine("</head>")
        file.WriteLine("<body>")

        ' Only the first joined row is used, so extra rows produced by several address or location
        ' records for the same building are not printed.
        Dim dr As DataRow = FabbricatoOttieniInfo(uiu)

        ' The writer is closed before the early return so the file handle is released. The empty
        ' string tells the caller there is nothing to show.
        If dr Is Nothing Then
            file.Close()
            Return ""
        End If

        ' This outer 720px table holds every section and is closed only after the co-owner table,
        ' at the end of the method.
        file.WriteLine("<table align=""center"" class=""testo"" style=""width:720;"">")
        file.WriteLine("<tr><td>")
        file.WriteLine("<div style=""font-size:14px;"" align=""center""><b>RIEPILOGO FABBRICATO</b></div><br>" & "<b>-DATI FABBRICATO:</b>")
        file.WriteLine("<table width=""100%"" class=""testo"">")
        file.WriteLine("<tr>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Cat.</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Descrizione Cat.</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Sezione</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Foglio</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Numero</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Subalterno</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Superficie catastale</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Superficie totale TARES</b>")
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        file.WriteLine("<tr>")
        file.WriteLine("<td>")
        ' Columns left null by the LEFT JOINs print as empty cells, because DBNull.ToString
        ' returns an empty string. Values are written as returned by the query.
        file.WriteLine(dr("Categoria").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("DescrizioneCategoria").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        ' FabbricatoOttieniInfo selects SezUrb, Foglio, Numero and Sub without the CLng
        ' normalisation used by the search grids, so a code stored as "0012" prints as "0012"
        ' here, not 12.
        file.WriteLine(dr("SezUrb").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Foglio").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Numero").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Sub").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Superficie").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        ' SuperficieTotale comes from DatiNuovi through a LEFT JOIN, so it stays empty for
        ' buildings with no DatiNuovi row.
        file.WriteLine(dr("SuperficieTotale").ToString())
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        file.WriteLine("</table>")
        file.WriteLine("<table class=""testo"">")
        file.WriteLine("<tr>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Indirizzo Fabbricato</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Località</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Piano</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Interno</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Scala</b>")
        file.WriteLine("</td>")
        ' The two blank trailing cells carry no data. They appear in the same place in both print
        ' methods.
        file.WriteLine("<td>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        file.WriteLine("<tr>")
        file.WriteLine("<td>")
        ' The address is built in SQL with &, which turns a null part into an empty string, so
        ' missing parts leave only the separating spaces.
        file.WriteLine(dr("IndirizzoFabbricato").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Localita").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Piano").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Interno").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine(dr("Scala").ToString())
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        file.WriteLine("</table>")
        file.WriteLine("<hr align='center' height='1'>")

        file.WriteLine("<b>-DATI METRICI FABBRICATO:</b><br>")

        ' One row per DatiMetrici record of this building. When there are none, only the header
        ' row of this table is written.
        Dim dt As DataTable = FabbricatiDatiMetriciRicerca(uiu)
        file.WriteLine("<table class=""testo"">")
        file.WriteLine("<tr>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Ambiente</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Descrizione ambiente</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Superficie ambiente</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Altezza</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Altezza massima</b>")
        file.WriteLine("</td>")
        file.WriteLine("</tr>")

        ' dr is reused as the loop variable, so from here on it no longer holds the building row.
        ' Every building field has already been written above.
        For Each dr In dt.Rows
            file.WriteLine("<tr>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Ambiente").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("DescrizioneAmbiente").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            ' SuperficieA, Altezza and AltezzaMax print as stored. DescrizioneAmbiente is empty
            ' when the room code has no TipAmbienti entry.
            file.WriteLine(dr("SuperficieA").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Altezza").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("AltezzaMax").ToString())
            file.WriteLine("</td>")
            file.WriteLine("</tr>")
        Next
        file.WriteLine("</table>")

        file.WriteLine("<br><b>-SOGGETTI COINTESTATARI:</b><br>")
        ' dt is reused for the co-owner list of the same uiu. Legal entities come back with empty
        ' Nome, Sesso and DataNascita.
        dt = FabbricatiSoggettiRicerca(uiu)
        file.WriteLine("<table class=""testo"">")
        file.WriteLine("<tr>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Cod. Fisc</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Cognome o Denominazione</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Nome</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Sesso</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Data Nasc.</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Com. Nasc. o Sede</b>")
        file.WriteLine("</td>")
        file.WriteLine("<td>")
        file.WriteLine("<b>Prov. Nasc.</b>")
        file.WriteLine("</td>")
        file.WriteLine("</tr>")
        ' Rows arrive ordered by surname or company name, as sorted by FabbricatiSoggettiRicerca.
        For Each dr In dt.Rows
            file.WriteLine("<tr>")
            file.WriteLine("<td>")
            file.WriteLine(dr("CF").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Denominazione").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Nome").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Sesso").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("DataNascita").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("comune").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("provincia").ToString())
            file.WriteLine("</td>")
            file.WriteLine("</tr>")
        Next
        file.WriteLine("</table>")
        file.WriteLine("</td></tr>")
        file.WriteLine("</table>")
        file.WriteLine("</body>")
        file.WriteLine("</html>")
        ' Close flushes the buffered writer; the returned path is valid only after this point.
        file.Close()

        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\riepfabb.html"

    End Function

    ''' <summary>
    ''' Writes an HTML summary of one subject and of every building it is linked to, and returns the
    ''' path of riepsogg.html. The six key values must match the stored subject exactly, and
    ''' flagGiuridica picks the Pnf or Pf table for the building lookup. Unlike
    ''' FabbricatoStampaDettaglio, a subject that is not found still yields the path, pointing to a
    ''' page with an empty body.
    ''' </summary>
    Public Function SoggettoStampaDettaglio(flagGiuridica As Boolean, cf As String, denominazione As String, nome As String, sesso As String, datanasc As String, com As String) As String

        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\") Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\")
        End If

        Dim file As System.IO.StreamWriter
        ' The fixed name riepsogg.html means each call replaces the previous subject summary.
        file = System.IO.File.CreateText(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\riepsogg.html")
        file.WriteLine("<html>")
        file.WriteLine("<head><meta http-equiv='Content-Type' content='text/html;charset=utf-8' /> ")
        file.WriteLine("<style>")
        file.WriteLine(".testo{font-size:13px;width:720px;}")
        file.WriteLine("</style>")
        file.WriteLine("</head>")
        file.WriteLine("<body>")


        ' SoggettoDettaglio returns the first exact match or Nothing, and every subject section
        ' depends on that row.
        Dim dr As DataRow = SoggettoDettaglio(cf, denominazione, nome, sesso, datanasc, com)

        If dr IsNot Nothing Then

            file.WriteLine("<table align=""center"" class=""testo"" style=""width:720;"">")
            file.WriteLine("<tr><td>")
            file.WriteLine("<div style=""font-size:14px;"" align=""center""><b>RIEPILOGO SOGGETTO</b></div><br>" & "<b>-DATI SOGGETTO:</b>")

            Dim dt As DataTable = FabbricatiSoggettiRicerca("")
            file.WriteLine("<table class=""testo"">")
            file.WriteLine("<tr>")
            file.WriteLine("<td>")
            file.WriteLine("<b>Cod. Fisc</b>")
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine("<b>Cognome o Denominazione</b>")
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine("<b>Nome</b>")
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine("<b>Sesso</b>")
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine("<b>Data Nasc.</b>")
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine("<b>Com. Nasc. o Sede</b>")
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine("<b>Prov. Nasc.</b>")
            file.WriteLine("</td>")
            file.WriteLine("</tr>")
            ' A single data row is printed, taken from the subject found above.
            file.WriteLine("<tr>")
            file.WriteLine("<td>")
            file.WriteLine(dr("CF").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Denominazione").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Nome").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("Sesso").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("DataNascita").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("comune").ToString())
            file.WriteLine("</td>")
            file.WriteLine("<td>")
            file.WriteLine(dr("provincia").ToString())
            file.WriteLine("</td>")
            file.WriteLine("</tr>")
            file.WriteLine("</table>")
            file.WriteLine("<hr align='center' height='1'>")

            ' Gets the buildings owned by this subject, one row each with Uiu_Id, catalogue codes,
            ' surfaces and address.
            dt = SoggettiFabbricatiRicerca(flagGiuridica, cf, denominazione, nome, sesso, datanasc, com)

            ' Visual Basic evaluates the For Each collection once, so assigning the room table to
            ' dt inside the loop does not change which building rows are visited.
            For Each dr In dt.Rows

                ' Each building gets its own heading, identity and address tables, and room table,
                ' followed by a rule.
                file.WriteLine("<b>-DATI FABBRICATO:</b><br>")
                file.WriteLine("<table width=""100%"" class=""testo"">")
                file.WriteLine("<tr>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Cat.</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Descrizione Cat.</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Sezione</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Foglio</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Numero</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Subalterno</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Superficie catastale</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Superficie Totale TARES</b>")
                file.WriteLine("</td>")
                file.WriteLine("</tr>")
                file.WriteLine("<tr>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Categoria").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("DescrizioneCategoria").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("SezUrb").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Foglio").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Numero").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Sub").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Superficie").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("SuperficieTotale").ToString())
                file.WriteLine("</td>")
                file.WriteLine("</tr>")
                file.WriteLine("</table>")
                file.WriteLine("<table class=""testo"">")
                file.WriteLine("<tr>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Indirizzo Fabbricato</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Località</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Piano</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Interno</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Scala</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("</td>")
                file.WriteLine("</tr>")
                file.WriteLine("<tr>")
                file.WriteLine("<td>")
                file.WriteLine(dr("IndirizzoFabbricato").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Localita").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Piano").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Interno").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine(dr("Scala").ToString())
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("</td>")
                file.WriteLine("</tr>")
                file.WriteLine("</table>")

                file.WriteLine("<br><b>-DATI METRICI FABBRICATO:</b><br>")

                ' Uiu_Id from the current building row feeds the room lookup. CStr fails if that
                ' column is null, which the IN filter on Soggetti ids does not produce.
                dt = FabbricatiDatiMetriciRicerca(CStr(dr("Uiu_Id")))
                file.WriteLine("<table class=""testo"">")
                file.WriteLine("<tr>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Ambiente</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Descrizione ambiente</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Superficie ambiente</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Altezza</b>")
                file.WriteLine("</td>")
                file.WriteLine("<td>")
                file.WriteLine("<b>Altezza massima</b>")
                file.WriteLine("</td>")
                file.WriteLine("</tr>")

                ' A separate variable dra keeps dr pointing at the current building while its
                ' rooms are written.
                For Each dra As DataRow In dt.Rows
                    file.WriteLine("<tr>")
                    file.WriteLine("<td>")
                    file.WriteLine(dra("Ambiente").ToString())
                    file.WriteLine("</td>")
                    file.WriteLine("<td>")
                    file.WriteLine(dra("DescrizioneAmbiente").ToString())
                    file.WriteLine("</td>")
                    file.WriteLine("<td>")
                    file.WriteLine(dra("SuperficieA").ToString())
                    file.WriteLine("</td>")
                    file.WriteLine("<td>")
                    file.WriteLine(dra("Altezza").ToString())
                    file.WriteLine("</td>")
                    file.WriteLine("<td>")
                    file.WriteLine(dra("AltezzaMax").ToString())
                    file.WriteLine("</td>")
                    file.WriteLine("</tr>")
                Next
                file.WriteLine("</table>")

                file.WriteLine("<hr align='center' height='1'>")

            Next

            ' The outer table is closed only inside the found branch, matching where it was
            ' opened. The body and html tags below are always written.
            file.WriteLine("</td></tr>")
            file.WriteLine("</table>")

        End If

        file.WriteLine("</body>")
        file.WriteLine("</html>")
        file.Close()

        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\riepsogg.html"

    End Function

    ''' <summary>
    ''' Lists the import flows with their type description, counters and the municipality of their
    ''' output data. With the LEFT JOINs, a flow with several DatiOut rows appears once per row, and
    ''' a flow with none still appears with empty municipality fields.
    ''' </summary>
    Public Function OttieniRiepilogoFlussi() As DataTable

        Dim dt As New DataTable

        ' Access requires each extra JOIN to be nested in parentheses, which is why the FROM
        ' clause opens three brackets.
        Dim Sql As String = "  SELECT DatiRichiesta.IDImport,DatiTipoImport.DescrizioneTipoImport, DatiRichiesta.DataIniziale, DatiRichiesta.N_File, DatiRichiesta.N_File_Tot, Comuni.comune, Comuni.provincia, Comuni.cap "
        Sql += " FROM (((DatiRichiesta "
        Sql += "     LEFT JOIN DatiOut ON DatiOut.IDImport = DatiRichiesta.IDImport)"
        Sql += "     LEFT JOIN  Comuni  ON Comuni.codice_catastale = DatiOut.Comune) "
        Sql += "     LEFT JOIN  DatiTipoImport  ON DatiRichiesta.fIDTipoImport = DatiTipoImport.IDTipoImport) "

        DB.ExecQry(Sql, dt)

        Return dt

    End Function

    ''' <summary>
    ''' Deletes every row tagged with IDImport from the nineteen tables listed, leaving other flows
    ''' untouched. Each DELETE is a separate DB.ExecQry call, so if one of them fails, the tables
    ''' handled before it have already lost this flow's rows.
    ''' </summary>
    Public Sub EliminaFlusso(IDImport As String)

        ' The id goes through DB.fNum, so it is written into the SQL as a number, not as a quoted
        ' string.
        Dim sql As String = "DELETE FROM DatiAtto WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM DatiMetrici WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM DatiOut WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM DatiRichiesta WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM EsitiAgenzia WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM EsitiComune WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Identificativo WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Indirizzo WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Pf WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Pnf WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Quadratura WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Repertorio WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Riepilogo WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Soggetti WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Ubicazione WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Uiu WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM DatiNuovi WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM Provvedimento WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

        sql = "DELETE FROM CodiceStradaNazionale WHERE IDImport=" & DB.fNum(IDImport)
        DB.ExecQry(sql)

    End Sub

    ''' <summary>
    ''' Looks up one subject by exact values for every key and returns the first row, or Nothing
    ''' when none matches. A natural-person branch and a legal-entity branch are joined with UNION.
    ''' FlagGiuridica is the string "0" or "1", which tells callers which branch a row came from.
    ''' </summary>
    Public Function SoggettoDettaglio(codFisc As String, denom As String, nom As String, sesso As String, datNas As String, comNascSed As String) As DataRow

        Dim dtbSoggetti As DataTable = Nothing

        ' The RIGHT JOIN keeps natural persons whose Comune code has no Comuni entry. IIf returns
        ' 'M' only when Sesso equals 1, so any other code, or null, shows as 'F'.
        Dim Sql As String = " SELECT DISTINCT '0' AS FlagGiuridica,'Persona Fisica' AS TipoPersona,Pf.CF, Pf.Cognome AS Denominazione, " & _
       "Pf.Nome,Pf.Sesso AS CodiceSesso ," & _
       "IIf(Pf.Sesso=1,'M','F') AS Sesso, " & _
        DB.FormattaDataGGMMAAAA("Pf.DataNascita") & " AS DataNascita," & _
        "Pf.Comune AS CodiceComune, Comuni.comune, Comuni.provincia " & _
        "FROM  Comuni  RIGHT JOIN (Soggetti  INNER JOIN Pf ON Soggetti.Soggetti_Id = Pf.Soggetti_Id) ON Comuni.codice_catastale = Pf.Comune  " & _
         "WHERE 1=1 "

        Sql += " AND Pf.CF=" & DB.fStr(codFisc)
        Sql += " AND Pf.Cognome = " & DB.fStr(denom)
        Sql += " AND Pf.Nome = " & DB.fStr(nom)
        ' The caller's date has its slashes stripped before comparison, so "05/03/1970" becomes
        ' "05031970". The stored value must hold the same digits in the same order.
        Sql += " AND Pf.DataNascita = " & DB.fStr(datNas.Replace("/", ""))
        Sql += " AND Pf.Comune= " & DB.fStr(comNascSed)
        ' An empty sex is tested with IS NULL, as in SoggettiOttieniUiuId.
        Sql += " AND Pf.Sesso" & IIf(sesso = "", " IS NULL ", "=" & DB.fNum(sesso))

        ' Legal entities need their Sede in Comuni here because of the INNER JOIN, so an entity
        ' with an unknown seat code is never returned.
        Sql += " UNION " & _
         " SELECT DISTINCT '1' AS FlagGiuridica,'Persona Giuridica' AS TipoPersona,Pnf.CF,Pnf.Denominazione, " & _
           "'' AS Nome,'' AS CodiceSesso, '' AS Sesso, '' AS DataNascita,Pnf.Sede AS CodiceComune, Comuni.comune, Comuni.provincia " & _
          " FROM (Soggetti INNER JOIN Pnf ON Soggetti.Soggetti_Id = Pnf.Soggetti_Id) INNER JOIN Comuni ON Pnf.Sede = Comuni.codice_catastale " & _
          " WHERE 1=1 "

        Sql += " AND Pnf.CF=" & DB.fStr(codFisc)
        Sql += " AND Pnf.Denominazione = " & DB.fStr(denom)
        ' A non-empty name, birth date or sex can only describe a natural person, so the
        ' always-false 1=2 makes the legal-entity branch return nothing.
        If nom.Trim <> "" Then Sql += " AND 1=2 "
        If datNas.Trim <> "" Then Sql += " AND 1=2 "
        If sesso.Trim <> "" Then Sql += " AND 1=2 "
        ' The seat filter is added only when a municipality is given. With an empty comNascSed,
        ' any seat matches.
        If comNascSed.Trim <> "" Then Sql += " AND Pnf.Sede= " & DB.fStr(comNascSed)
        DB.ExecQry(Sql, dtbSoggetti)

        ' When both branches return rows, only the first row is returned.
        If dtbSoggetti.Rows.Count > 0 Then Return dtbSoggetti.Rows(0)

        Return Nothing

    End Function

    ''' <summary>
    ''' Searches subjects by partial name and municipality, for the subject grid. Each empty filter
    ''' is skipped. tipoPers limits the result to one person type, and filtroSoggettiFlusso limits
    ''' it to one import flow.
    ''' </summary>
    Public Function SoggettiRicerca(codFisc As String, denom As String, nom As String, datNas As String, comNascSed As String, tipoPers As String, filtroSoggettiFlusso As String) As DataTable

        Dim dtbSoggetti As New DataTable
        Dim tipoPersona As String

        ' Only these two exact labels select a type. Any other text, including an empty one,
        ' leaves both branches active.
        Select Case tipoPers
            Case "Persone fisiche"
                tipoPersona = "0"
            Case "Persone giuridiche"
                tipoPersona = "1"
            Case Else
                tipoPersona = ""
        End Select

        Dim Sql As String = " SELECT DISTINCT '0' AS FlagGiuridica ,'Persona Fisica' AS TipoPersona,Pf.CF, Pf.Cognome AS Denominazione, " & _
           "Pf.Nome,Pf.Sesso AS CodiceSesso ," & _
           "IIf(Pf.Sesso=1,'M','F') AS Sesso, " & _
           DB.FormattaDataGGMMAAAA("Pf.DataNascita") & " AS DataNascita," & _
           "Pf.Comune AS CodiceComune, Comuni.comune, Comuni.provincia " & _
            "FROM (((Pf  INNER JOIN Soggetti ON Soggetti.Soggetti_Id = Pf.Soggetti_Id) " & _
            " LEFT JOIN Comuni   ON Comuni.codice_catastale = Pf.Comune) " & _
          " LEFT JOIN DatiRichiesta ON DatiRichiesta.IDImport=Pf.IDImport) " & _
          "  LEFT JOIN DatiTipoImport ON DatiRichiesta.fIDTipoImport=DatiTipoImport.IDTipoImport  " & _
         " WHERE 1=1 "

        If codFisc.Trim <> "" Then Sql += " AND Pf.CF=" & DB.fStr(codFisc)
        ' LIKE with % on both sides matches anywhere in the text, so "ROSS" finds both "ROSSI" and
        ' "GROSSO".
        If denom.Trim <> "" Then Sql += " AND Pf.Cognome LIKE " & DB.fStr("%" & denom & "%")
        If nom.Trim <> "" Then Sql += " AND Pf.Nome LIKE " & DB.fStr("%" & nom & "%")
        If datNas.Trim <> "" Then Sql += " AND Pf.DataNascita = " & DB.fStr(datNas.Replace("/", ""))
        ' The municipality is matched by name in Comuni. Persons whose code has no Comuni entry
        ' have a null name and drop out whenever this filter is used.
        If comNascSed.Trim <> "" Then Sql += " AND Comuni.comune LIKE " & DB.fStr("%" & comNascSed & "%")
        ' The flow filter is on Soggetti.IDImport, not on the Pf row.
        If filtroSoggettiFlusso.Trim <> "" Then Sql += " AND Soggetti.IDImport=" & DB.fNum(filtroSoggettiFlusso)

        ' When only legal entities are requested, the always-false clause empties the
        ' natural-person branch.
        If tipoPersona.Trim = "1" Then Sql += " AND 1=2 " 'else metto falso

        Sql += " UNION " & _
         " SELECT DISTINCT '1' AS FlagGiuridica ,'Persona Giuridica' AS TipoPersona,Pnf.CF,Pnf.Denominazione, " & _
           "'' AS Nome,'' AS CodiceSesso, " & _
           "'' AS Sesso, '' AS DataNascita,Pnf.Sede AS CodiceComune, Comuni.comune, Comuni.provincia " & _
          " FROM (((Pnf  INNER JOIN Soggetti  ON Soggetti.Soggetti_Id = Pnf.Soggetti_Id) " & _
          " LEFT JOIN Comuni ON Pnf.Sede = Comuni.codice_catastale) " & _
          " LEFT JOIN DatiRichiesta ON DatiRichiesta.IDImport=Pnf.IDImport) " & _
          "  LEFT JOIN DatiTipoImport ON DatiRichiesta.fIDTipoImport=DatiTipoImport.IDTipoImport  " & _
          " WHERE 1=1 "

        If codFisc.Trim <> "" Then Sql += " AND Pnf.CF=" & DB.fStr(codFisc)
        If denom.Trim <> "" Then Sql += " AND Pnf.Denominazione LIKE " & DB.fStr("%" & denom & "%")
        ' A name or birth date filter can only match natural persons, so the legal-entity branch
        ' is forced empty.
        If nom.Trim <> "" Then Sql += " AND 1=2 "
        If datNas.Trim <> "" Then Sql += " AND 1=2 "
        If comNascSed.Trim <> "" Then Sql += " AND Comuni.comune LIKE " & DB.fStr("%" & comNascSed & "%")
        If filtroSoggettiFlusso.Trim <> "" Then Sql += " AND Soggetti.IDImport=" & DB.fNum(filtroSoggettiFlusso)

        If tipoPersona.Trim = "0" Then Sql += " AND 1=2 " 'else metto falso

        ' ORDER BY 4 sorts the whole UNION by its fourth column, Denominazione, which holds the
        ' surname or the company name.
        Sql += " ORDER BY 4"

        DB.ExecQry(Sql, dtbSoggetti)

        Return dtbSoggetti

    End Function

    ''' <summary>
    ''' Returns the distinct Uiu_Id values linked to one subject, matched exactly. For legal
    ''' entities only CF, Denominazione and Sede are compared, and nome, sesso and datanasc are
    ''' ignored.
    ''' </summary>
    Public Function SoggettiOttieniUiuId(flagGiuridica As Boolean, cf As String, denominazione As String, nome As String, sesso As String, datanasc As String, com As String) As DataTable

        Dim dtb As DataTable = Nothing
        Dim sql As String

        If flagGiuridica Then
            sql = " SELECT DISTINCT Soggetti.Uiu_Id  FROM Soggetti " & _
                 " INNER JOIN Pnf ON Soggetti.Soggetti_Id=Pnf.Soggetti_Id " & _
                 "WHERE Pnf.CF=" & DB.fStr(cf) & _
                 " AND Pnf.Denominazione=" & DB.fStr(denominazione) & _
                 " AND Pnf.Sede=" & DB.fStr(com)
        Else
            ' For natural persons, an empty sesso becomes IS NULL. The date loses its slashes, as
            ' in SoggettoDettaglio.
            sql = "SELECT DISTINCT Soggetti.Uiu_Id  FROM Soggetti " & _
                   " INNER JOIN Pf ON Soggetti.Soggetti_Id=Pf.Soggetti_Id " & _
                   "WHERE Pf.CF=" & DB.fStr(cf) & _
                   " AND Pf.Cognome=" & DB.fStr(denominazione) & _
                   " AND Pf.Nome=" & DB.fStr(nome) & _
                   " AND Pf.Sesso" & IIf(sesso = "", " IS NULL ", "=" & DB.fNum(sesso)) & _
                   " AND Pf.DataNascita=" & DB.fStr(datanasc.Replace("/", "")) & _
                   " AND Pf.Comune=" & DB.fStr(com)
        End If

        DB.ExecQry(sql, dtb)

        Return dtb

    End Function

    ''' <summary>
    ''' Returns the building rows for one subject in two steps. SoggettiOttieniUiuId collects the
    ''' building ids, and DB.ElencaRisultati turns them into the IN list of the main query. The same
    ''' DataTable variable then receives the building rows that are returned.
    ''' </summary>
    Public Function SoggettiFabbricatiRicerca(flagGiuridica As Boolean, cf As String, denominazione As String, nome As String, sesso As String, datanasc As String, com As String) As DataTable

        Dim dtbIds As DataTable = SoggettiOttieniUiuId(flagGiuridica, cf, denominazione, nome, sesso, datanasc, com)

        ' IIf(IsNumeric(x),CLng(x),x) turns purely numeric codes into numbers, so "007" becomes 7
        ' while "A" stays "A", and codes sort and compare as numbers. A Denominatore of 0 is shown
        ' as an empty string.
        Dim Sql As String = " SELECT DISTINCT Uiu.Uiu_Id, Uiu.Categoria, TipCategorieFabbricati.Descrizione AS DescrizioneCategoria," & _
        " IIf(IsNumeric(Identificativo.SezUrb),CLng(Identificativo.SezUrb),Identificativo.SezUrb) AS SezUrb," & _
        " IIf(IsNumeric(Identificativo.Foglio),CLng(Identificativo.Foglio),Identificativo.Foglio) AS Foglio," & _
        " IIf(IsNumeric(Identificativo.Numero),CLng(Identificativo.Numero),Identificativo.Numero) AS Numero," & _
        " IIf(Identificativo.Denominatore=0,'',IIf(IsNumeric(Identificativo.Denominatore),CLng(Identificativo.Denominatore),Identificativo.Denominatore)) AS Denominatore," & _
        " IIf(IsNumeric(Identificativo.Sub),CLng(Identificativo.Sub),Identificativo.Sub) AS Sub," & _
        "Uiu.Superficie,DatiNuovi.SuperficieTotale," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND (Ambiente='A' OR Ambiente='B' OR Ambiente='C' OR Ambiente='H')) AS TotAmb," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='A') AS TotA," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='B') AS TotB," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='C') AS TotC," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='D') AS TotD," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='E') AS TotE," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='F') AS TotF," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='H') AS TotH," & _
        "Identificativo.IncrociaDocfa ,Identificativo.IncrociaPlanimetria ," & _
        " Indirizzo.Toponimo & ' ' & Indirizzo.Denom & ' ' & Indirizzo.Civico AS IndirizzoFabbricato," & _
        "Indirizzo.Localita, Ubicazione.Piano, Ubicazione.Interno, Ubicazione.Scala " & _
        " FROM ((((Uiu  LEFT JOIN Identificativo ON Uiu.Uiu_Id = Identificativo.Uiu_Id) " & _
        " LEFT JOIN Indirizzo ON Identificativo.Uiu_Id = Indirizzo.Uiu_Id) " & _
        " LEFT JOIN TipCategorieFabbricati ON Uiu.Categoria = TipCategorieFabbricati.ID) " & _
        " LEFT JOIN Ubicazione ON Uiu.Uiu_Id = Ubicazione.Uiu_Id) " & _
        " LEFT JOIN DatiNuovi ON Uiu.Uiu_Id = DatiNuovi.Uiu_Id  " & _
        "WHERE Uiu.Uiu_Id IN " & DB.ElencaRisultati(dtbIds, True)

        DB.ExecQry(Sql, dtbIds)

        Return dtbIds

    End Function

    ''' <summary>
    ''' Returns the first row for building Uiu, or Nothing. Codes are returned raw, with no CLng
    ''' normalisation, unlike the search queries.
    ''' </summary>
    Public Function FabbricatoOttieniInfo(Uiu As String) As DataRow

        Dim dt As New DataTable

        Dim Sql As String = " SELECT DISTINCT Uiu.Uiu_Id, Uiu.Categoria, TipCategorieFabbricati.Descrizione AS DescrizioneCategoria," & _
       " Identificativo.SezUrb, Identificativo.Foglio, Identificativo.Numero, Identificativo.Sub, Uiu.Superficie,DatiNuovi.SuperficieTotale," & _
       " Indirizzo.Toponimo & ' ' & Indirizzo.Denom & ' ' & Indirizzo.Civico AS IndirizzoFabbricato," & _
       "Indirizzo.Localita, Ubicazione.Piano, Ubicazione.Interno, Ubicazione.Scala " & _
       " FROM ((((Uiu  LEFT JOIN Identificativo ON Uiu.Uiu_Id = Identificativo.Uiu_Id) " & _
       " LEFT JOIN Indirizzo ON Identificativo.Uiu_Id = Indirizzo.Uiu_Id) " & _
       " LEFT JOIN TipCategorieFabbricati ON Uiu.Categoria = TipCategorieFabbricati.ID) " & _
       " LEFT JOIN Ubicazione ON Uiu.Uiu_Id = Ubicazione.Uiu_Id) " & _
       " LEFT JOIN DatiNuovi ON Uiu.Uiu_Id = DatiNuovi.Uiu_Id  " & _
       "WHERE Uiu.Uiu_Id= " & DB.fStr(Uiu)

        DB.ExecQry(Sql, dt)

        If dt.Rows.Count > 0 Then Return dt.Rows(0)

        Return Nothing

    End Function

    ''' <summary>
    ''' Searches buildings for the building grid. Each empty text filter is skipped. incrociaDOCFA
    ''' is 0 for no filter, 1 for 'S' only, and 2 for anything but 'S'. rimuoviDoppioni then keeps
    ''' one row per catalogue identity.
    ''' </summary>
    Public Function FabbricatoRicerca(sezione As String, foglio As String, numero As String, denomin As String, subalterno As String, indirizzo As String, _
                             supDa As String, supa As String, cat As String, raggruppamento As String, _
                             filtroFlusso As String, rimuoviDoppioni As Boolean, supCatastaleVuota As Boolean, incrociaDOCFA As Integer) As DataTable

        Dim dt As New DataTable

        ' The select list has the same columns as SoggettiFabbricatiRicerca, plus
        ' Identificativo.IDImport, which the sort and the duplicate removal use.
        Dim Sql As String = " SELECT DISTINCT Uiu.Uiu_Id , Uiu.Categoria, TipCategorieFabbricati.Descrizione AS DescrizioneCategoria," & _
        " IIf(IsNumeric(Identificativo.SezUrb),CLng(Identificativo.SezUrb),Identificativo.SezUrb) AS SezUrb," & _
        " IIf(IsNumeric(Identificativo.Foglio),CLng(Identificativo.Foglio),Identificativo.Foglio) AS Foglio," & _
        " IIf(IsNumeric(Identificativo.Numero),CLng(Identificativo.Numero),Identificativo.Numero) AS Numero," & _
        " IIf(Identificativo.Denominatore=0,'',IIf(IsNumeric(Identificativo.Denominatore),CLng(Identificativo.Denominatore),Identificativo.Denominatore)) AS Denominatore," & _
        " IIf(IsNumeric(Identificativo.Sub),CLng(Identificativo.Sub),Identificativo.Sub) AS Sub," & _
        " Identificativo.IDImport ,Uiu.Superficie," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND (Ambiente='A' OR Ambiente='B' OR Ambiente='C' OR Ambiente='H')) AS TotAmb," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='A') AS TotA," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='B') AS TotB," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='C') AS TotC," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='D') AS TotD," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='E') AS TotE," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='F') AS TotF," & _
                 "(SELECT SUM(SuperficieA) FROM DatiMetrici WHERE DatiMetrici.Uiu_id=Uiu.Uiu_Id AND Ambiente='H') AS TotH," & _
        "Identificativo.IncrociaDocfa ,Identificativo.IncrociaPlanimetria ," & _
      "Indirizzo.Toponimo & ' ' & Indirizzo.Denom & ' ' & Indirizzo.Civico AS IndirizzoFabbricato," & _
      " Ubicazione.Piano, Ubicazione.Interno, Ubicazione.Scala,Indirizzo.Localita" & _
        " FROM ((((((Uiu  LEFT JOIN Identificativo ON Uiu.Uiu_Id = Identificativo.Uiu_Id) " & _
        " LEFT JOIN Indirizzo ON Identificativo.Uiu_Id = Indirizzo.Uiu_Id) " & _
        " LEFT JOIN TipCategorieFabbricati ON Uiu.Categoria = TipCategorieFabbricati.ID) " & _
        " LEFT JOIN Ubicazione ON Uiu.Uiu_Id = Ubicazione.Uiu_Id) " & _
        " LEFT JOIN DatiNuovi ON Uiu.Uiu_Id = DatiNuovi.Uiu_Id) " & _
        " LEFT JOIN DatiRichiesta ON DatiRichiesta.IDImport=Uiu.IDImport) " & _
        "  LEFT JOIN DatiTipoImport ON DatiRichiesta.fIDTipoImport=DatiTipoImport.IDTipoImport  " & _
        " WHERE 1=1 "

        ' Each code filter applies the same normalisation as the select list and the ORDER BY, so
        ' the comparison is made on the normalised value, not on the raw stored text.
        If sezione.Trim <> "" Then Sql += " AND IIf(IsNumeric(Identificativo.SezUrb),CLng(Identificativo.SezUrb),Identificativo.SezUrb)=" & DB.fStr(sezione)
        If foglio.Trim <> "" Then Sql += " AND IIf(IsNumeric(Identificativo.Foglio),CLng(Identificativo.Foglio),Identificativo.Foglio)=" & DB.fStr(foglio)
        If numero.Trim <> "" Then Sql += " AND IIf(IsNumeric(Identificativo.Numero),CLng(Identificativo.Numero),Identificativo.Numero)=" & DB.fStr(numero)
        If denomin.Trim <> "" Then Sql += " AND IIf(IsNumeric(Identificativo.Denominatore),CLng(Identificativo.Denominatore),Identificativo.Denominatore)=" & DB.fStr(denomin)
        If subalterno.Trim <> "" Then Sql += " AND IIf(IsNumeric(Identificativo.Sub),CLng(Identificativo.Sub),Identificativo.Sub)=" & DB.fStr(subalterno)
        If indirizzo.Trim <> "" Then Sql += " AND Indirizzo.Toponimo & ' ' & Indirizzo.Denom  & ' ' & Indirizzo.Civico LIKE " & DB.fStr("%" & indirizzo & "%")
        If indirizzo.Trim <> "" Then Sql += " AND Indirizzo.Toponimo & ' ' & Indirizzo.Denom  & ' ' & Indirizzo.Civico LIKE " & DB.fStr("%" & indirizzo & "%")
        ' The two bounds are inclusive and independent. supDa 50 with supa 100 keeps surfaces from
        ' 50 to 100, and supDa alone sets only a lower bound.
        If supDa.Trim <> "" Then Sql += " AND Uiu.Superficie >=" & DB.fNum(supDa)
        If supa.Trim <> "" Then Sql += " AND Uiu.Superficie <= " & DB.fNum(supa)
        ' cat is not trimmed, unlike the other filters, and it matches anywhere in the category
        ' code.
        If cat <> "" Then Sql += " AND Uiu.Categoria LIKE " & DB.fStr("%" & cat & "%")
        If filtroFlusso.Trim <> "" Then Sql += " AND Uiu.IDImport=" & DB.fNum(filtroFlusso)

        ' This clause keeps only null surfaces. A null fails any >= or <= test, so combined with a
        ' surface range it returns no rows.
        If supCatastaleVuota Then Sql += " AND  Uiu.Superficie IS NULL  "

        Select Case incrociaDOCFA
            Case 1
                Sql += " AND Identificativo.IncrociaDocfa='S'"
            Case 2
                ' <> 'S' is not true for a null IncrociaDocfa, so case 2 also leaves out rows
                ' where the flag is unset.
                Sql += " AND Identificativo.IncrociaDocfa<>'S'"
        End Select

        ' dt is first filled with the category ids of the group, and these become the IN list. The
        ' same table is then reused by the main query, so this step must run before that query.
        If raggruppamento <> "" Then
            DB.ExecQry(" SELECT IDCategoria FROM RaggruppamentiCategorie WHERE IDRaggruppamento=" & DB.fNum(raggruppamento), dt)
            Sql += " AND Uiu.Categoria IN " & DB.ElencaRisultati(dt, True)
        End If

        ' Rows with the same five catalogue keys end up next to each other, with the highest
        ' IDImport first. RimuoviFabbricatiDoppioni depends on this order.
        Sql += " ORDER BY IIf(IsNumeric(Identificativo.SezUrb), CLng(Identificativo.SezUrb),Identificativo.SezUrb),"
        Sql += "          IIf(IsNumeric(Identificativo.Foglio),CLng(Identificativo.Foglio),Identificativo.Foglio),"
        Sql += "          IIf(IsNumeric(Identificativo.Numero),CLng(Identificativo.Numero),Identificativo.Numero), "
        Sql += "          IIf(Identificativo.Denominatore=0,'',IIf(IsNumeric(Identificativo.Denominatore),CLng(Identificativo.Denominatore),Identificativo.Denominatore)), "
        Sql += "          IIf(IsNumeric(Identificativo.Sub),CLng(Identificativo.Sub),Identificativo.Sub), "
        Sql += "          Identificativo.IDImport DESC "

        DB.ExecQry(Sql, dt)

        ' Duplicates are removed after the query has run, in memory, so the row count can shrink
        ' below what the database returned.
        If rimuoviDoppioni Then RimuoviFabbricatiDoppioni(dt)

        Return dt

    End Function

    ''' <summary>
    ''' Removes rows whose SezUrb, Foglio, Numero, Denominatore and Sub equal those of the row just
    ''' before them, keeping the first row of each run. Only adjacent repeats are caught, so the
    ''' table must already be sorted by those keys. For example, rows (1,12,30,'',2,IDImport 5),
    ''' (1,12,30,'',2,IDImport 3) and (1,12,30,'',3) keep the first and third.
    ''' </summary>
    Public Sub RimuoviFabbricatiDoppioni(ByRef tbl As DataTable)

        Dim sezUrb As String = ""
        Dim foglio As String = ""
        Dim numero As String = ""
        Dim denominatore As String = ""
        Dim subalterno As String = ""

        ' The upper bound of a For loop is fixed when the loop starts. Because rows are removed
        ' along the way, the guard below stops the loop once i passes the shrunken count.
        For i = 0 To tbl.Rows.Count - 1
            If i >= tbl.Rows.Count Then Exit For
            ' Keys are compared through ToString, so a CLng value 12 and the text "12" count as
            ' equal. Or evaluates all five tests, which only matters for speed.
            If tbl.Rows(i)("SezUrb").ToString() <> sezUrb Or tbl.Rows(i)("Foglio").ToString() <> foglio Or tbl.Rows(i)("Numero").ToString() <> numero Or tbl.Rows(i)("Denominatore").ToString() <> denominatore Or tbl.Rows(i)("Sub").ToString() <> subalterno Then
                sezUrb = tbl.Rows(i)("SezUrb").ToString()
                foglio = tbl.Rows(i)("Foglio").ToString()
                numero = tbl.Rows(i)("Numero").ToString()
                denominatore = tbl.Rows(i)("Denominatore").ToString()
                subalterno = tbl.Rows(i)("Sub").ToString()
            Else
                ' After RemoveAt, the next row shifts into slot i. Stepping i back makes the loop
                ' examine that row instead of skipping it.
                tbl.Rows.RemoveAt(i)
                i = i - 1
            End If
        Next


    End Sub

    ''' <summary>
    ''' Returns category ids with a display text built in SQL as the id, " - " and the description,
    ''' ordered by id.
    ''' </summary>
    Public Function OttieniCategorie() As DataTable

        Dim dtb As New DataTable

        Dim sql As String = "SELECT ID,ID & ' - ' & Descrizione AS DescrizioneCategoria FROM TipCategorieFabbricati ORDER BY ID "
        DB.ExecQry(sql, dtb)

        Return dtb

    End Function

    ''' <summary>
    ''' Returns the category groups for the group filter, leaving out the group whose description is
    ''' exactly 'Opifici'.
    ''' </summary>
    Public Function OttieniRaggruppamenti() As DataTable

        Dim dtb As New DataTable

        Dim sql As String = "SELECT IDRaggruppamento,DescrizioneRaggruppamento FROM Raggruppamenti WHERE DescrizioneRaggruppamento<>'Opifici' ORDER BY IDRaggruppamento "
        DB.ExecQry(sql, dtb)

        Return dtb

    End Function

    ''' <summary>
    ''' Returns the room measurements of one building. The LEFT JOIN keeps rooms whose Ambiente code
    ''' has no TipAmbienti entry, with an empty DescrizioneAmbiente.
    ''' </summary>
    Public Function FabbricatiDatiMetriciRicerca(Uiu As String) As DataTable

        Dim dtb As New DataTable
        Dim sql As String

        sql = "SELECT IDImport,Ambiente,DescrizioneAmbiente,SuperficieA,Altezza,AltezzaMax,Uiu_id " & _
              " FROM DatiMetrici " & _
              " LEFT JOIN TipAmbienti ON DatiMetrici.Ambiente = TipAmbienti.CodiceAmbiente " & _
              " WHERE Uiu_Id=" & DB.fStr(Uiu)

        DB.ExecQry(sql, dtb)

        Return dtb

    End Function

    ''' <summary>
    ''' Returns the co-owners of one building for the building summary. Natural persons get 'M' only
    ''' for Sesso 1, and 'F' for every other code, including null.
    ''' </summary>
    Public Function FabbricatiSoggettiRicerca(Uiu As String) As DataTable

        Dim dtb As New DataTable

        ' Lists the co-owners of one building. Natural persons are kept even without a matching
        ' municipality, while legal entities need their seat in Comuni. UNION drops identical
        ' rows, and column 4 sorts by surname or company name. The alias keeps the name Soggetti_Id,
        ' which the grid setup looks for, where an engine names a column of the parenthesised join
        ' after both of its tables (SQLite gives Soggetti_Id:1).
        Dim sql As String = " SELECT Pf.Soggetti_Id AS Soggetti_Id, Pf.Pf_Id AS IDPers,Pf.CF, Pf.Cognome AS Denominazione, Pf.Nome, IIf(Pf.Sesso=1,'M','F') AS Sesso, " & _
                             DB.FormattaDataGGMMAAAA("Pf.DataNascita") & " AS DataNascita, Comuni.comune, Comuni.provincia" & _
                            " FROM  Comuni  RIGHT JOIN (Soggetti  INNER JOIN Pf ON Soggetti.Soggetti_Id = Pf.Soggetti_Id) ON Comuni.codice_catastale = Pf.Comune " & _
                            " WHERE Soggetti.Uiu_Id=" & DB.fStr(Uiu) & _
                            " UNION " & _
                            " SELECT Pnf.Soggetti_Id, Pnf.Pnf_Id  AS IDPers, Pnf.CF, Pnf.Denominazione, '' AS Nome, '' AS Sesso, '' AS DataNascita, Comuni.comune, Comuni.provincia " & _
                            " FROM (Soggetti INNER JOIN Pnf ON Soggetti.Soggetti_Id = Pnf.Soggetti_Id) INNER JOIN Comuni ON Pnf.Sede = Comuni.codice_catastale " & _
                            " WHERE Soggetti.Uiu_Id=" & DB.fStr(Uiu) & _
                            " ORDER BY 4"

        ' The Uiu value goes through DB.fStr in both branches, so the id is compared as a quoted
        ' value, as in FabbricatoOttieniInfo.
        DB.ExecQry(sql, dtb)

        Return dtb

    End Function

End Class
