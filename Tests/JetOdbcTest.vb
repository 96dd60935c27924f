Imports System.Data.Common
Imports System.IO
Imports Orm.Data
Imports Tarsu
Imports Xunit

''' <summary>
''' Lo stand-in del driver Access (stubs/JetOdbc) come lo raggiunge l'SQL del programma, composto da OrmDb
''' e da TarsuEsplora, su un database nuovo fatto dallo schema distribuito.
''' </summary>
Public Class JetOdbcTest

    Private Shared ReadOnly Property DB As OrmDb
        Get
            Return Dichiarazioni.DB
        End Get
    End Property

    ''' <summary>Esegue sql sul database in uso con i valori come parametri (?); Nothing è Null.</summary>
    Friend Shared Sub Esegui(sql As String, ParamArray valori As Object())
        Using conn As DbConnection = DB.OttieniConnesione(), cmd As DbCommand = conn.CreateCommand()
            cmd.CommandText = sql
            For Each v In valori
                Dim p As DbParameter = cmd.CreateParameter()
                p.Value = If(v, DBNull.Value)
                cmd.Parameters.Add(p)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Shared Function Valore(sql As String) As Object
        Dim dt As DataTable = Nothing
        DB.ExecQry(sql, dt)
        Return dt.Rows(0)(0)
    End Function

    <Fact>
    Public Sub Connessione_FileMancanteRifiutato()
        DatabaseDiProva.NuovoDatabase()
        Dim mancante As String = Path.Combine(Path.GetDirectoryName(DB.NomeDataBase), "Mancante.mdb")
        Dim altro As New OrmDb With {.TipoDialettoSQL = OrmDb.SqlDialetto.Access, .NomeDataBase = mancante}
        Assert.ThrowsAny(Of Exception)(Sub() altro.ExecQry("SELECT 1"))
        Assert.False(File.Exists(mancante))
    End Sub

    ''' <summary>Concat (Null come testo vuoto) e fStr, che scrive il ? come chr(63).</summary>
    <Theory>
    <InlineData("H501", "Roma? ROMA RM")>
    <InlineData("X999", "Roma?  ")>
    Public Sub Concat_NullVuotoEPuntoInterrogativo(codice As String, atteso As String)
        DatabaseDiProva.NuovoDatabase()
        Esegui("INSERT INTO Comuni (codice_catastale) VALUES (?)", "X999")
        Dim sql As String = "SELECT " & DB.Concat(DB.fStr("Roma? "), "comune", "' '", "provincia") & " FROM Comuni WHERE codice_catastale=" & DB.fStr(codice)
        Assert.Equal(atteso, Valore(sql))
    End Sub

    ''' <summary>La data confrontata come TarsuImport.ControllaFile (#aaaa/mm/gg#) trova quella scritta come fDate.</summary>
    <Fact>
    Public Sub fDateCmp_TrovaLaDataScrittaComeTesto()
        DatabaseDiProva.NuovoDatabase()
        Esegui("INSERT INTO DatiRichiesta (IDImport, DataIniziale) VALUES (?, ?)", 1, "05/02/2013")
        Assert.Equal(1, CInt(Valore("SELECT COUNT(*) FROM DatiRichiesta WHERE DataIniziale=" & DB.fDateCmp("05/02/2013"))))
        Assert.Equal(0, CInt(Valore("SELECT COUNT(*) FROM DatiRichiesta WHERE DataIniziale=" & DB.fDateCmp("02/05/2013"))))
    End Sub

    ''' <summary>
    ''' Il confronto del foglio di frmSincronizzaDatiMetriciPlanimetrie (IIf, IsNumeric, CLng, CStr) e la data di
    ''' nascita di TarsuEsplora (Mid).
    ''' </summary>
    <Theory>
    <InlineData("0012", "12")>
    <InlineData("A12", "A12")>
    <InlineData(Nothing, "")>
    <InlineData("", "")>
    Public Sub Funzioni_FoglioSenzaZeriEDataNascita(foglio As String, atteso As String)
        DatabaseDiProva.NuovoDatabase()
        Esegui("INSERT INTO Identificativo (IDImport, Foglio) VALUES (?, ?)", 1, foglio)
        Esegui("INSERT INTO Pf (IDImport, DataNascita) VALUES (?, ?)", 1, "01021980")
        Dim campo As String = "Identificativo.Foglio"
        Assert.Equal(atteso, Valore("SELECT " & DB.ValoreSeNullo(DB.IIf(DB.IsNumeric(campo), DB.fCnStr(DB.fCnLng(campo)), campo), "''", True) & " FROM Identificativo"))
        Assert.Equal("01/02/1980", Valore("SELECT " & DB.FormattaDataGGMMAAAA("Pf.DataNascita") & " FROM Pf"))
    End Sub

    ''' <summary>
    ''' La ricerca dei fabbricati per foglio 12 trova anche '0012', e l'ordinamento tiene vicine le chiavi uguali
    ''' dopo la normalizzazione: togliendo i doppioni resta quella del flusso più recente.
    ''' </summary>
    <Theory>
    <InlineData(False, "2-1|1-1|2-2")>
    <InlineData(True, "2-1|2-2")>
    Public Sub FabbricatoRicerca_FoglioConZeriEDoppioni(rimuoviDoppioni As Boolean, attesi As String)
        DatabaseDiProva.NuovoDatabase()
        For Each riga In {({1, "1-1", "0012", "345", "2"}), ({1, "1-2", "5", "345", "2"}), ({2, "2-1", "12", "0345", "02"}), ({2, "2-2", "12", "7", "1"})}
            Esegui("INSERT INTO Uiu (IDImport, Categoria, Uiu_Id) VALUES (?, ?, ?)", riga(0), "A02", riga(1))
            Esegui("INSERT INTO Identificativo (IDImport, SezUrb, Foglio, Numero, Sub, Uiu_Id, IncrociaPlanimetria, IncrociaDocfa) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                   riga(0), "", riga(2), riga(3), riga(4), riga(1), "N", "N")
        Next
        Dim dt As DataTable = New TarsuEsplora().FabbricatoRicerca("", "12", "", "", "", "", "", "", "", "", "", rimuoviDoppioni, False, 0)
        Assert.Equal(attesi, String.Join("|", dt.Rows.Cast(Of DataRow).Select(Function(r) r("Uiu_Id").ToString)))
    End Sub

End Class
