Imports System.Data.Common
Imports Orm.Data

Public Class Docfa

#Region "Costanti"
    Public Const PasswordDB = "PASSWORD_PLACEHOLDER"

    Const PATH_CONVERTER_PDF = "PDFConverter"
    Public Const NOME_CARTELLA_ARCHIVIO = "Archivio"
    Public Const NOME_CARTELLA_IMMAGINI_PLANIMETRIE = "Planimetrie"
    Public Const ESTENSIONE_IMMAGINI_PLANIMETRICHE = ".tif"

    ''' <summary>
    ''' Takes the root of the drive holding the executable's folder and appends the folder name with
    ''' no separator. A root already ends in a backslash, so an executable in C:\App\Bin gives
    ''' C:\PDFConverter. The property is declared without a type, so it returns Object.
    ''' </summary>
    Public Shared ReadOnly Property PathConverterPdf()
        Get
            Return IO.Directory.GetDirectoryRoot(IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location)) _
                   & PATH_CONVERTER_PDF
        End Get
    End Property

    ''' <summary>
    ''' Folder that contains the DBDocfa database file, under which the archive paths are built; a
    ''' database at D:\Dati\docfa.mdb gives D:\Dati.
    ''' </summary>
    Shared ReadOnly Property PathFile As String
        Get
            Return System.IO.Path.GetDirectoryName(DBDocfa.NomeDataBase)
        End Get
    End Property
#End Region

    '******************************************************
    ' Restituisce la query
    ' Params:   StringColonneSeparateDaVirgola es. "Nome,Cognome"
    '******************************************************
    Function Ricerca(ByVal colonneElenco As String, ByVal colonneElencoUnion2 As String, ByVal colonneOrdinamento As String, _
                     ByVal FiltroSezione As String, _
                     ByVal FiltroFoglio As String, _
                     ByVal FiltroNumero As String, _
                     ByVal FiltroDenominatore As String, _
                     ByVal FiltroSubalterno As String, _
                     ByVal FiltroIndirizzoFabbricato As String, _
                     ByVal consideraFiltriVuoti As Boolean) As System.Data.DataTable

        ' dt starts as Nothing and is returned as ExecQry leaves it; the two functions below work
        ' the same way.
        Dim dt As DataTable = Nothing

        Dim sql As String

        ' The column list and the ORDER BY text are inserted verbatim, so they must be valid SQL
        ' for UnitaImmobiliari.
        sql = "  SELECT  " & colonneElenco
        sql &= " FROM UnitaImmobiliari"
        ' WHERE 1=1 lets every optional filter below start with AND, whichever of them comes
        ' first.
        sql &= " WHERE 1=1 "

        ' The address is a substring match, added only when non-blank; consideraFiltriVuoti does
        ' not affect it.
        If FiltroIndirizzoFabbricato.Trim <> "" Then
            sql &= " AND UnitaImmobiliari.Indirizzo LIKE " & DBDocfa.fStr("%" & FiltroIndirizzoFabbricato & "%")
        End If
        ' With consideraFiltriVuoti False a blank filter is skipped. With True it still adds an
        ' equality on the empty value, so a blank Sezione and Foglio 12 return only units with an
        ' empty Sezione on sheet 12.
        If FiltroSezione.Trim <> "" Or consideraFiltriVuoti Then sql &= " AND UnitaImmobiliari.Sezione = " & DBDocfa.fStr(FiltroSezione)
        If FiltroFoglio.Trim <> "" Or consideraFiltriVuoti Then sql &= " AND UnitaImmobiliari.Foglio = " & DBDocfa.fStr(FiltroFoglio)
        If FiltroNumero.Trim <> "" Or consideraFiltriVuoti Then sql &= " AND UnitaImmobiliari.Numero = " & DBDocfa.fStr(FiltroNumero)
        ' Denominatore is compared as a number; a blank value that must still apply becomes IS
        ' NULL, since an equality with NULL never matches.
        If FiltroDenominatore.Trim <> "" Or consideraFiltriVuoti Then
            If FiltroDenominatore.Trim <> "" Then
                sql &= " AND UnitaImmobiliari.Denominatore = " & DBDocfa.fNum(FiltroDenominatore)
            Else
                sql &= " AND UnitaImmobiliari.Denominatore IS NULL "
            End If
        End If
        If FiltroSubalterno.Trim <> "" Or consideraFiltriVuoti Then sql &= " AND UnitaImmobiliari.Subalterno = " & DBDocfa.fStr(FiltroSubalterno)

        If colonneOrdinamento.Trim <> "" Then sql &= " ORDER BY " & colonneOrdinamento

        DBDocfa.ExecQry(sql, dt)

        Return dt
    End Function

    '******************************************************
    ' Restituisce la query
    ' Params:   stringa filtro sezione > variabile sez
    '           stringa filtro foglio > variabile foglio
    '           stringa filtro numero > variabile num
    '           stringa filtro denominatore > variabile denom
    '           stringa filtro subalterno > variabile subal
    '******************************************************
    Function CercaDocfaImmobile(ByVal sez As String, ByVal foglio As String, ByVal num As String, _
                                ByVal denom As String, ByVal subal As String) As System.Data.DataTable

        Dim dt As DataTable = Nothing

        Dim sql As String

        ' DISTINCT collapses the repeated rows produced when one declaration joins to several
        ' matching units.
        sql = "  SELECT DISTINCT DatiGenerali.fIDImportIDDocfa,DatiGenerali.fIDImport, DatiGenerali.fIDDocfa, TipoVariazione.DescrizioneVariazione, DatiGenerali.DataRealizzazioneVariazione, DatiGenerali.NumeroMappale, DatiGenerali.DataMappale "
        sql &= " FROM (DatiGenerali "
        ' Although the joins are LEFT, the WHERE conditions on UnitaImmobiliari drop any
        ' declaration without a matching unit, so only declarations with a unit at the given
        ' parcel come back.
        sql &= "            LEFT JOIN UnitaImmobiliari ON DatiGenerali.fIDImportIDDocfa = UnitaImmobiliari.fIDImportIDDocfa) "
        sql &= "            LEFT JOIN TipoVariazione ON UnitaImmobiliari.TipoOperazione = TipoVariazione.CodiceVariazione "
        sql &= " WHERE 1=1 "
        ' Unlike Ricerca, all five parts of the identifier are always applied, blank or not.
        sql &= "    AND UnitaImmobiliari.Sezione=" & DB.fStr(sez)
        sql &= "    AND UnitaImmobiliari.Foglio=" & DB.fStr(foglio)
        sql &= "    AND UnitaImmobiliari.Numero=" & DB.fStr(num)
        ' A blank denominator becomes IS NULL; IIf evaluates both branches, so DB.fNum is called
        ' with the blank value as well.
        sql &= "    AND UnitaImmobiliari.Denominatore" & IIf(denom.Trim = "", " IS NULL ", "=" & DB.fNum(denom))
        sql &= "    AND UnitaImmobiliari.Subalterno=" & DB.fStr(subal)

        DBDocfa.ExecQry(sql, dt)

        Return dt
    End Function
    '******************************************************
    ' Restituisce la query
    ' Params:   StringColonneSeparateDaVirgola es. "Nome,Cognome"
    '******************************************************
    Function RicercaPlanimetrie(ByVal colonneElenco As String, ByVal colonneOrdinamento As String, ByVal filtroIDImportIDDocfa As String) As System.Data.DataTable

        Dim dt As DataTable = Nothing

        Dim sql As String

        sql = "  SELECT " & colonneElenco
        sql &= " FROM Schede "
        ' The join uses both the property identifier and the declaration key, so a scheda only
        ' picks up census data from its own declaration; schede without census data still appear
        ' with empty census columns.
        sql &= "            LEFT JOIN DatiCensuari ON (Schede.IdentificativoImmobile = DatiCensuari.IdentificativoImmobile) "
        sql &= "                                        AND (Schede.fIDImportIDDocfa = DatiCensuari.fIDImportIDDocfa) "
        sql &= " WHERE 1=1 "
        If filtroIDImportIDDocfa.Trim <> "" Then sql &= " AND Schede.fIDImportIDDocfa=" & DB.fStr(filtroIDImportIDDocfa)

        If colonneOrdinamento.Trim <> "" Then sql &= " ORDER BY " & colonneOrdinamento

        DBDocfa.ExecQry(sql, dt)

        Return dt
    End Function

    Sub MostraPDFDocfa(ByVal IDImport As String, ByVal ProtocolloDocfa As String)
        Dim nomeBat As String
        Dim dat As String
        Dim fileDestinazione As String
        Dim pdf As String

        ' The .DAT is read from PathFile\Archivio\<IDImport>\<protocol>.DAT and copied, together
        ' with the PDF target, into a Temp folder beside the executable, so the converter never
        ' touches the archived copy.
        dat = PathFile & "\Archivio\" & IDImport & "\" & ProtocolloDocfa & ".DAT"
        fileDestinazione = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\" & ProtocolloDocfa & ".DAT"
        pdf = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\" & ProtocolloDocfa & ".PDF"

        ' The name uses hh (12-hour clock) and has one-second resolution; a repeated name is
        ' overwritten by the StreamWriter.
        nomeBat = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\" & String.Format("{0:ddMMyyyyhhmmss}", DateTime.Now) & ".bat"

        ' A missing source throws before Temp, the copy or the batch are created.
        If Not (System.IO.File.Exists(dat)) Then
            Throw New Exception("Impossibile trovare il file " & dat & " per cui generare il DOCFA")
        Else
            If Not (IO.Directory.Exists(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp")) Then
                IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp")
            End If
            System.IO.File.Copy(dat, fileDestinazione, True)

            Dim batchfile As New System.IO.StreamWriter(nomeBat)

            ' The batch moves into the converter folder and runs DocfaPDF.exe on the copied .DAT.
            ' It then names the PDF on a line of its own, so cmd opens it with its associated
            ' program once the converter returns.
            batchfile.WriteLine("CD " & PathConverterPdf)
            batchfile.WriteLine("DocfaPDF.exe " & """" & fileDestinazione & """")
            batchfile.WriteLine("""" & pdf & """")
            batchfile.Close()

            ' The old PDF is deleted first so a stale file from an earlier run is not opened; a
            ' delete failure, such as the file being open in a viewer, is reported as the PDF
            ' being in use.
            Try

                If System.IO.File.Exists(pdf) Then
                    System.IO.File.Delete(pdf)
                End If
            Catch ex As Exception
                Throw New Exception("File PDF in uso")
            End Try

            ' The batch runs hidden and is not awaited; Dispose only releases the handle, so this
            ' method returns before the PDF exists.
            Dim myProcess As New System.Diagnostics.Process
            myProcess.StartInfo.FileName = nomeBat
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            myProcess.Start()
            myProcess.Dispose()

        End If
    End Sub

    Sub MostraPlanimetria(ByVal IDImport As String, ByVal nomeFilePlanimetrico As String, ByVal numScheda As String)
        Dim fileTiffPlanimetrico As String

        ' Example: PathFile D:\Dati, IDImport 7, file ABC and scheda 2 give
        ' D:\Dati\Archivio\7\Planimetrie\ABC.002.tif; PadLeft only pads, so a four-digit scheda is
        ' kept whole.
        fileTiffPlanimetrico = PathFile & "\" & Docfa.NOME_CARTELLA_ARCHIVIO & "\" & IDImport & "\" & Docfa.NOME_CARTELLA_IMMAGINI_PLANIMETRIE & "\" & nomeFilePlanimetrico & "." & numScheda.PadLeft(3, "0"c) & Docfa.ESTENSIONE_IMMAGINI_PLANIMETRICHE

        If Not (System.IO.File.Exists(fileTiffPlanimetrico)) Then Throw New Exception("File planimetrico " & fileTiffPlanimetrico & " non trovato")

        Dim visualizzatoreControllato As New Process

        ' rundll32 opens the image full screen in the Windows viewer from shimgvw.dll; the path is
        ' appended unquoted and the process is not awaited.
        visualizzatoreControllato.StartInfo.FileName = "rundll32.exe"

        visualizzatoreControllato.StartInfo.Arguments = System.IO.Path.Combine(Environment.SystemDirectory, "shimgvw.dll")
        visualizzatoreControllato.StartInfo.Arguments += ",ImageView_Fullscreen"
        visualizzatoreControllato.StartInfo.Arguments += " " & fileTiffPlanimetrico


        visualizzatoreControllato.StartInfo.UseShellExecute = False
        visualizzatoreControllato.StartInfo.Verb = "open"

        visualizzatoreControllato.Start()
        visualizzatoreControllato.Dispose()

    End Sub

End Class
