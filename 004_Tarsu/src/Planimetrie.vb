Imports System.Data.Common
Imports Orm.Data
Imports Tarsu.Docfa
Public Class Planimetrie

#Region "Enumerati"
    Enum StatoControllo
        Ok
        Importato
        FileNonImportabile
        FileMancanti
    End Enum
#End Region

#Region "Costanti"
    ''' <summary>
    ''' Inside this class the constant shadows Docfa.NOME_CARTELLA_ARCHIVIO brought in by Imports
    ''' Tarsu.Docfa, so the unqualified name means ArchivioPlanimetrie here.
    ''' </summary>
    Public Const NOME_CARTELLA_ARCHIVIO = "ArchivioPlanimetrie"
#End Region

    ''' <summary>
    ''' Record layout of one import line, rebuilt by InizializzaTracciato from the constructor;
    ''' EseguiImport inserts one column per entry in list order, so the layout must be filled first.
    ''' </summary>
    Private Tracciato_Planimetrie As New List(Of InfoField)
    Public Sub InizializzaTracciato()
        Tracciato_Planimetrie = New List(Of InfoField)
        ' The third argument runs 0 to 8 in list order and EseguiImport splits each line on |, so
        ' a line carries Comune, Campo1, Identificativo, Sezione, Foglio, Numero, Denominatore,
        ' Subalterno and NomeFile in that order.
        Tracciato_Planimetrie.Add(New InfoField("Comune", InfoField.Tipo.Alfanumerico, 0, 0, True, Nothing, True, False, 1, 1, Nothing, "Comune", True))
        Tracciato_Planimetrie.Add(New InfoField("Campo1", InfoField.Tipo.Alfanumerico, 1, 0, True, Nothing, True, False, 1, 1, Nothing, "Campo1", True))
        Tracciato_Planimetrie.Add(New InfoField("Identificativo", InfoField.Tipo.Alfanumerico, 2, 0, True, Nothing, True, False, 1, 1, Nothing, "Identificativo", True))
        Tracciato_Planimetrie.Add(New InfoField("Sezione", InfoField.Tipo.Alfanumerico, 3, 0, True, Nothing, True, False, 1, 1, Nothing, "Sezione", True))
        Tracciato_Planimetrie.Add(New InfoField("Foglio", InfoField.Tipo.Alfanumerico, 4, 0, True, Nothing, True, False, 1, 1, Nothing, "Foglio", True))
        Tracciato_Planimetrie.Add(New InfoField("Numero", InfoField.Tipo.Alfanumerico, 5, 0, True, Nothing, True, False, 1, 1, Nothing, "Numero", True))
        Tracciato_Planimetrie.Add(New InfoField("Denominatore", InfoField.Tipo.Alfanumerico, 6, 0, True, Nothing, True, False, 1, 1, Nothing, "Denominatore", True))
        Tracciato_Planimetrie.Add(New InfoField("Subalterno", InfoField.Tipo.Alfanumerico, 7, 0, True, Nothing, True, False, 1, 1, Nothing, "Subalterno", True))
        ' NomeFile is the stem that Ricerca, MostraPlanimetria and Esporta use to find the image
        ' in the archive folder.
        Tracciato_Planimetrie.Add(New InfoField("NomeFile", InfoField.Tipo.Alfanumerico, 8, 0, False, Nothing, True, False, 1, 1, Nothing, "NomeFile", True))
    End Sub

    ''' <summary>
    ''' The Try holds only Return Ok, so the result is Ok for any input and the parameters are not
    ''' read.
    ''' </summary>
    Function ControllaFile(ByRef IDImport As String, ByVal fileNameIniziale As String, ByVal path As String) As StatoControllo
        Try

            Return StatoControllo.Ok
        Catch ex As Exception
            Return StatoControllo.FileNonImportabile
        End Try
    End Function

    ''' <summary>
    ''' Steps run in order: open a transaction, reserve an import ID, recreate its archive folder,
    ''' insert the header row, insert one CAT_Planimetrie row per line, copy the files of path, then
    ''' commit. A failure on a line closes the reader, rolls back and rethrows with the line number.
    ''' Failures in other steps escape without that rollback, and folder changes are never undone.
    ''' </summary>
    Sub EseguiImport(ByVal path As String, ByVal nomeFile As String)
        Dim firstChanged As Boolean
        Dim conn As DbConnection
        conn = DB.OttieniConnesione()
        Dim recordCorrente As Integer = 0
        Dim trans As DbTransaction = conn.BeginTransaction

        Dim sr As New System.IO.StreamReader(nomeFile)

        Dim line As String = ""

        '#1 - Creo la cartella destinazione
        Dim idImport As String = DB.ProssimoID("IDImport", "CAT_PlanimetrieImport", conn, trans)
        ' The same folder as NOME_CARTELLA_ARCHIVIO; Ricerca, MostraPlanimetria, ApriFileAvviso
        ' and Esporta build this path too, so they must change together.
        Dim dirDestinazione As String = LicenseManager.ProductConfiguration.Current.PathFile & "\ArchivioPlanimetrie\" & idImport
        ' A folder already present for this ID is deleted with its contents, so the later CopyTo
        ' without overwrite starts from an empty folder.
        If System.IO.Directory.Exists(dirDestinazione) Then
            System.IO.Directory.Delete(dirDestinazione, True)
        End If
        System.IO.Directory.CreateDirectory(dirDestinazione)


        'Scrive nella tabella di appoggio
        Dim sql As String

        ' The count only feeds the progress message and NumeroRighe; the loop itself reads to the
        ' end of the stream.
        Dim numRigheDaImportare As Integer = FileOttieniNumeroRighe(nomeFile)

        sql = "  INSERT INTO CAT_PlanimetrieImport(IDImport     ,DataImportazione                                                ,NumeroRighe) "
        ' ToShortDateString keeps only the day, formatted by the current culture before fDate
        ' receives it.
        sql &= " VALUES (" & DB.fNum(idImport) & "," & DB.fDate(Date.Now.ToShortDateString) & "," & DB.fNum(numRigheDaImportare) & ")"
        DB.ExecQry(sql, conn, trans)

        'Scrive tutte le righe del file in cat_planimetriecomune
        While Not sr.EndOfStream
            Try
                ' The counter rises before the read, so the first message says riga 1 and a
                ' failure reports the line that failed.
                recordCorrente += 1
                RaiseEvent MessaggioImport("Import file: riga " & recordCorrente.ToString & " di " & numRigheDaImportare, nomeFile, nomeFile)
                line = sr.ReadLine()

                Dim InfoField As InfoField
                Dim SQLCampi As String = ""
                Dim SQLValori As String = ""
                'Copia nel database il record vero e proprio
                firstChanged = False
                ' Each field adds a leading comma so the lists follow the fixed IDPlanimetria and
                ' fIDImport columns. With the nine-entry layout firstChanged is always True; an
                ' empty layout would insert nothing.
                For Each InfoField In Tracciato_Planimetrie
                    SQLCampi &= "," & InfoField.NomeDatabase
                    SQLValori &= "," & InfoField.OttieniValorePosizionaleDB(line, False, "|", 0, 1, False)
                    firstChanged = True
                Next
                If firstChanged Then
                    sql = "  INSERT INTO CAT_Planimetrie(IDPlanimetria                                                                                      ,fIDImport                         " & SQLCampi & ") "
                    sql &= " VALUES             (" & DB.fNum(DB.ProssimoID("IDPlanimetria", "CAT_Planimetrie", conn, trans)) & "," & DB.fNum(idImport) & SQLValori & ")"
                    DB.ExecQry(sql, conn, trans)
                End If
            Catch exSingoloFile As Exception
                sr.Close()
                trans.Rollback()
                Throw New Exception("Errore durante l'importazione del file, riga " & recordCorrente.ToString & ":" & exSingoloFile.Message)
            End Try
        End While

        'Copia tutti i files nella cartella archivio

        Dim di As New IO.DirectoryInfo(path)
        ' Only files directly in path are copied, not subfolders; this runs before Commit, so a
        ' copy error leaves the transaction neither committed nor rolled back here.
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.*")
        Dim fi As IO.FileInfo
        For Each fi In aryFi
            fi.CopyTo(dirDestinazione & "\" & IO.Path.GetFileName(fi.FullName))
        Next

        sr.Close()

        trans.Commit()
    End Sub

    ''' <summary>
    ''' Finds the tracciato field among the column headers, ignoring case and surrounding spaces. On
    ''' the first match it appends the bracketed database name and the value at the same index of
    ''' elencoCampi, then returns True; with no match both strings stay unchanged. Example: headers
    ''' " foglio ","Numero" and field Foglio match at index 0, so elencoCampi(0) is formatted and
    ''' appended.
    ''' </summary>
    Function AggiungiCampoSeEsiste(
            ByVal elencoColonne() As String, ByVal elencoCampi() As String, ByVal campoTracciato As InfoField, ByRef sqlCampi As String, ByRef sqlValori As String _
    ) As Boolean
        Dim i As Integer
        For i = 0 To elencoColonne.Length - 1
            If elencoColonne(i).Trim.ToUpper = campoTracciato.Nome.Trim.ToUpper Then
                sqlCampi &= ",[" & campoTracciato.NomeDatabase & "]"
                sqlValori &= "," & campoTracciato.FormattaValoreDB(elencoCampi(i), False, "", "")
                Return True
            End If
        Next
        Return False
    End Function

    Public Delegate Sub MessaggioImportDelegato(ByVal messaggio As String, ByVal fileNameParteIniziale As String, ByVal path As String)

    Event MessaggioImport As MessaggioImportDelegato

    Sub New()
        MyBase.New()
        InizializzaTracciato()
    End Sub

    ''' <summary>
    ''' Declared without a return type, so the table comes back as Object; all four filters are
    ''' always applied, blank or not, and Denominatore is not filtered.
    ''' </summary>
    Shared Function Ricerca(ByVal sezione As String, ByVal foglio As String, ByVal numero As String, ByVal subalterno As String)

        Dim dt As DataTable = Nothing

        Dim sql As String
        sql = "  SELECT IDPlanimetria,fIDImport,Comune,Identificativo,NomeFile,"
        ' PercorsoFile joins the archive folder, fIDImport, a backslash, NomeFile and .001, for
        ' example D:\Dati\ArchivioPlanimetrie\5\ABC.001; it always points at scheda 001 with no
        ' .tif suffix.
        sql &= DB.Concat(DB.fStr(LicenseManager.ProductConfiguration.Current.PathFile & "\ArchivioPlanimetrie\"), "fIDImport", "'\'", "NomeFile", DB.fStr("." & "1".PadLeft(3, "0"c))) & " AS PercorsoFile"
        sql &= " FROM CAT_Planimetrie WHERE 1=1 "
        sql &= " AND Sezione=" & DB.fStr(sezione)
        sql &= " AND Foglio=" & DB.fStr(foglio)
        sql &= " AND Numero=" & DB.fStr(numero)
        sql &= " AND Subalterno=" & DB.fStr(subalterno)
        DB.ExecQry(sql, dt)

        Return dt
    End Function

#Region "Apertura file"
    Public Sub MostraPlanimetria(ByVal IDImport As String, ByVal nomeFilePlanimetrico As String)

        ' Only scheda 001 is opened. The name is tried as is, then with .tif, then with .tiff (the
        ' f is appended to the .tif name), and the error shows the last path tried.
        Dim fileTiffPlanimetrico As String = LicenseManager.ProductConfiguration.Current.PathFile & "\ArchivioPlanimetrie\" & IDImport & "\" _
                                            & nomeFilePlanimetrico & "." & "1".PadLeft(3, "0"c)
        'cerca anche senza estensione
        If Not System.IO.File.Exists(fileTiffPlanimetrico) Then fileTiffPlanimetrico &= ".tif"
        If Not System.IO.File.Exists(fileTiffPlanimetrico) Then fileTiffPlanimetrico &= "f"
        If Not (System.IO.File.Exists(fileTiffPlanimetrico)) Then Throw New Exception("File planimetrico " & fileTiffPlanimetrico & " non trovato")

        Dim os As OperatingSystem = Environment.OSVersion
        ' Windows 2000 and earlier (version 5.0 or below) open the file through its associated
        ' program; later versions use the full-screen viewer from shimgvw.dll, with the path
        ' unquoted.
        If os.Version.Major < 5 Or (os.Version.Major = 5 And os.Version.Minor = 0) Then
            System.Diagnostics.Process.Start(fileTiffPlanimetrico)
        Else
            Dim visualizzatoreControllato As New Process

            visualizzatoreControllato.StartInfo.FileName = "rundll32.exe"

            visualizzatoreControllato.StartInfo.Arguments = System.IO.Path.Combine(Environment.SystemDirectory, "shimgvw.dll")
            visualizzatoreControllato.StartInfo.Arguments += ",ImageView_Fullscreen"
            visualizzatoreControllato.StartInfo.Arguments += " " & fileTiffPlanimetrico


            visualizzatoreControllato.StartInfo.UseShellExecute = False
            visualizzatoreControllato.StartInfo.Verb = "open"

            visualizzatoreControllato.Start()
            visualizzatoreControllato.Dispose()
        End If
    End Sub

    Public Shared Sub ApriFileAvviso(ByVal IDImport As String, ByVal numProtocollo As String)
        Dim nomeAvviso As String = LicenseManager.ProductConfiguration.Current.PathFile & "\ArchivioPlanimetrie\" & IDImport & "\"
        ' The protocol needs at least three space-separated parts, or indexing throws. Example: AB
        ' 12 0034 gives 12AB-34.pdf; a third part of only zeros leaves nothing after the dash.
        Dim partiProtocollo() As String = numProtocollo.Split(" ")
        nomeAvviso &= partiProtocollo(1) & partiProtocollo(0) & "-" & partiProtocollo(2).TrimStart("0"c) & ".pdf"
        If Not System.IO.File.Exists(nomeAvviso) Then Throw New Exception("File di avviso non trovato")
        System.Diagnostics.Process.Start(nomeAvviso)
    End Sub

#End Region

#Region "Riepilogo Flussi"
    Public Shared Function RicercaRiepilogoFlussi(ByVal colonneElenco As String, ByVal colonneOrdinamento As String) As System.Data.DataTable

        Dim dt As New DataTable

        Dim sql As String

        ' Columns and ordering are inserted verbatim; the result has one row per import recorded
        ' in CAT_PlanimetrieImport.
        sql = "  SELECT " & colonneElenco
        sql &= " FROM CAT_PlanimetrieImport "
        sql &= " WHERE 1=1 "

        If colonneOrdinamento.Trim <> "" Then sql &= " ORDER BY " & colonneOrdinamento

        DB.ExecQry(sql, dt)

        Return dt
    End Function

    Public Shared Sub EliminaFlusso(ByVal idImport As String)
        ' Detail rows go before the header row; the two statements share no transaction, and the
        ' import's archive folder is not removed.
        DB.ExecQry("DELETE FROM CAT_Planimetrie WHERE fIDImport=" & DB.fNum(idImport))
        DB.ExecQry("DELETE FROM CAT_PlanimetrieImport WHERE IDImport=" & DB.fNum(idImport))
    End Sub
#End Region

#Region "Esporta"
    Public Sub Esporta(ByVal IDImport As String, ByVal nomeFilePlanimetrico As String)
        ' Exports scheda 001 only and, unlike MostraPlanimetria, without trying the .tif and .tiff
        ' names.
        Dim fileTiffPlanimetrico As String = LicenseManager.ProductConfiguration.Current.PathFile & "\ArchivioPlanimetrie\" & IDImport & "\" _
                                             & nomeFilePlanimetrico & "." & "1".PadLeft(3, "0"c)

        Dim fileDestinazione As String
        Dim sfd As New SaveFileDialog
        sfd.Filter = "File planimetrico *.tiff|*.tiff"
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then

            fileDestinazione = sfd.FileName

            ' The source is checked only after the user confirms the dialog; cancelling does
            ' nothing, and an existing destination is overwritten.
            If Not System.IO.File.Exists(fileTiffPlanimetrico) Then Throw New Exception("File planimetrico " & fileTiffPlanimetrico & " non trovato")
            System.IO.File.Copy(fileTiffPlanimetrico, fileDestinazione, True)
        End If
    End Sub
#End Region

End Class
