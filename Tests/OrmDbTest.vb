Imports System.Data.Odbc
Imports System.IO
Imports Microsoft.Win32
Imports Orm.Data
Imports Xunit

Public Class OrmDbTest

    ''' <summary>
    ''' Builds a fresh OrmDb with only the SQL dialect set, so each case sees only the dialect under
    ''' test.
    ''' </summary>
    Private Shared Function Db(dialetto As OrmDb.SqlDialetto) As OrmDb
        Return New OrmDb With {.TipoDialettoSQL = dialetto}
    End Function

    ''' <summary>
    ''' In Access the quote is doubled and "?" is moved out of the literal as chr(63) joined with
    ''' &amp;: "l'erba?" becomes 'l''erba'&amp; chr(63) &amp;''. SQL Server keeps "?" inside the
    ''' quotes, and Nothing gives the empty literal '' in both dialects.
    ''' </summary>
    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, "l'erba?", "'l''erba'& chr(63) &''")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, "l'erba?", "'l''erba?'")>
    <InlineData(OrmDb.SqlDialetto.Access, Nothing, "''")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, Nothing, "''")>
    Public Sub fStr_RaddoppiaApici(dialetto As OrmDb.SqlDialetto, testo As String, atteso As String)
        Assert.Equal(atteso, Db(dialetto).fStr(testo))
    End Sub

    ''' <summary>
    ''' A comma decimal separator becomes a dot ("3,5" → 3.5), Nothing or blank text becomes NULL,
    ''' and a Double such as 2.5 is written with a dot whatever the culture.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, "NULL")>
    <InlineData("  ", "NULL")>
    <InlineData("3,5", "3.5")>
    <InlineData("-12", "-12")>
    <InlineData(2.5, "2.5")>
    Public Sub fNum_Letterale(valore As Object, atteso As String)
        Assert.Equal(atteso, Db(OrmDb.SqlDialetto.Access).fNum(valore))
    End Sub

    ''' <summary>
    ''' Text that is not a number, including strings that would change the query, raises
    ''' ArgumentException instead of being copied into the SQL.
    ''' </summary>
    <Theory>
    <InlineData("abc")>
    <InlineData("1 OR 1=1")>
    <InlineData("1;DELETE FROM T")>
    Public Sub fNum_RifiutaNonNumero(valore As String)
        Assert.Throws(Of ArgumentException)(Function() Db(OrmDb.SqlDialetto.SQLServer).fNum(valore))
    End Sub

    ''' <summary>
    ''' The expected strings are exact, including the double space after CASE and the trailing space
    ''' after END in the SQL Server form, so any whitespace change in the generator fails here.
    ''' </summary>
    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, "IIf(a=1,'s','n')", "IIf(X IS NULL,'',CStr(X))", "CLng(X)")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, "CASE  WHEN a=1 THEN 's' ELSE 'n' END ", "CAST(X AS varchar(8000))", "CAST(X AS bigint)")>
    Public Sub IIf_fCnStr_fCnLng(dialetto As OrmDb.SqlDialetto, attesoIIf As String, attesoStr As String, attesoLng As String)
        Dim d = Db(dialetto)
        Assert.Equal(attesoIIf, d.IIf("a=1", "'s'", "'n'"))
        Assert.Equal(attesoStr, d.fCnStr("X"))
        Assert.Equal(attesoLng, d.fCnLng("X"))
    End Sub

    ''' <summary>
    ''' In Access both operands are wrapped in Cstr(IIf(... IS NULL,'',...)) and joined with &amp;;
    ''' in SQL Server the field is cast to VARCHAR(1000) with empty or NULL mapped to '', while the
    ''' quoted literal is appended as is with +.
    ''' </summary>
    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, "Cstr(IIf(Nome IS NULL,'',Nome)) & Cstr(IIf('-' IS NULL,'','-'))")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, "CASE  WHEN CAST(Nome AS VARCHAR(1000)) = '' OR CAST(Nome AS VARCHAR(1000)) IS NULL THEN '' ELSE CAST(Nome AS VARCHAR(1000)) END  + '-'")>
    Public Sub Concat_CampiELetterali(dialetto As OrmDb.SqlDialetto, atteso As String)
        Assert.Equal(atteso, Db(dialetto).Concat("Nome", "'-'"))
    End Sub

    ''' <summary>
    ''' The field is split into 1-based slices 1–2, 3–4 and 5–8 joined with "/": a value "15042013"
    ''' gives "15/04/2013"; Access uses Mid, SQL Server SUBSTRING.
    ''' </summary>
    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, "Cstr(IIf(Mid(D,1,2) IS NULL,'',Mid(D,1,2))) & Cstr(IIf('/' IS NULL,'','/')) & Cstr(IIf(Mid(D,3,2) IS NULL,'',Mid(D,3,2))) & Cstr(IIf('/' IS NULL,'','/')) & Cstr(IIf(Mid(D,5,4) IS NULL,'',Mid(D,5,4)))")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, "CASE  WHEN CAST(SUBSTRING(D,1,2) AS VARCHAR(1000)) = '' OR CAST(SUBSTRING(D,1,2) AS VARCHAR(1000)) IS NULL THEN '' ELSE CAST(SUBSTRING(D,1,2) AS VARCHAR(1000)) END  + '/' + CASE  WHEN CAST(SUBSTRING(D,3,2) AS VARCHAR(1000)) = '' OR CAST(SUBSTRING(D,3,2) AS VARCHAR(1000)) IS NULL THEN '' ELSE CAST(SUBSTRING(D,3,2) AS VARCHAR(1000)) END  + '/' + CASE  WHEN CAST(SUBSTRING(D,5,4) AS VARCHAR(1000)) = '' OR CAST(SUBSTRING(D,5,4) AS VARCHAR(1000)) IS NULL THEN '' ELSE CAST(SUBSTRING(D,5,4) AS VARCHAR(1000)) END ")>
    Public Sub FormattaDataGGMMAAAA_GiornoMeseAnno(dialetto As OrmDb.SqlDialetto, atteso As String)
        Assert.Equal(atteso, Db(dialetto).FormattaDataGGMMAAAA("D"))
    End Sub

    ''' <summary>I valori sono separati da "|"; quelli vuoti non entrano nel filtro.</summary>
    <Theory>
    <InlineData("A1||O'B", False, False, "(CF='A1' OR CF='O''B' )")>
    <InlineData("ros", True, False, "(CF LIKE '%ros%' )")>
    <InlineData("1|2,5", False, True, "(CF=1 OR CF=2.5 )")>
    <InlineData("|", False, False, "(1=0 )")>
    Public Sub PreparaFiltroIn_Varianti(valori As String, filtroLike As Boolean, numerico As Boolean, atteso As String)
        ' Split keeps empty items ("A1||O'B" gives "A1", "", "O'B"), so PreparaFiltroIn itself
        ' must drop them; "|" yields only empty items and the filter becomes (1=0), which matches
        ' no row. Numeric items go through the fNum conversion, so "2,5" becomes 2.5.
        Dim elenco = valori.Split("|"c).ToList()
        Assert.Equal(atteso, Db(OrmDb.SqlDialetto.SQLServer).PreparaFiltroIn(elenco, "CF", filtroLike, numerico))
    End Sub

    ''' <summary>
    ''' Left padding prepends the zeros and keeps the last 3 characters with RIGHT ('7' → '0007' →
    ''' '007'); right padding appends them and keeps the first 3 with LEFT.
    ''' </summary>
    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, False, " RIGHT(Cstr(IIf('000' IS NULL,'','000')) & Cstr(IIf(C IS NULL,'',C)),3)")>
    <InlineData(OrmDb.SqlDialetto.Access, True, " LEFT(Cstr(IIf(C IS NULL,'',C)) & Cstr(IIf('000' IS NULL,'','000')),3)")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, False, " RIGHT('000' + CASE  WHEN CAST(C AS VARCHAR(1000)) = '' OR CAST(C AS VARCHAR(1000)) IS NULL THEN '' ELSE CAST(C AS VARCHAR(1000)) END ,3)")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, True, " LEFT(CASE  WHEN CAST(C AS VARCHAR(1000)) = '' OR CAST(C AS VARCHAR(1000)) IS NULL THEN '' ELSE CAST(C AS VARCHAR(1000)) END  + '000',3)")>
    Public Sub fPad_ZeriASinistraOADestra(dialetto As OrmDb.SqlDialetto, aDestra As Boolean, atteso As String)
        Assert.Equal(atteso, Db(dialetto).fPad("C", 3, aDestra))
    End Sub

    ''' <summary>
    ''' Non-numeric values get the largest bigint ascending and its negative descending, so they
    ''' sort after every number in both directions; the raw column N then orders values that tie.
    ''' </summary>
    <Theory>
    <InlineData(False, "CASE  WHEN IsNumeric(N)=1 THEN CAST(N AS bigint) ELSE 9223372036854775807 END ,N")>
    <InlineData(True, "CASE  WHEN IsNumeric(N)=1 THEN CAST(N AS bigint) ELSE -9223372036854775807 END  DESC,N DESC")>
    Public Sub fOrdinamentoNumerico_SQLServer(decrescente As Boolean, atteso As String)
        Assert.Equal(atteso, Db(OrmDb.SqlDialetto.SQLServer).fOrdinamentoNumerico("N", decrescente))
    End Sub

    ''' <summary>Descrittori aperti da questo processo sul file (le connessioni dello stand-in Jet).</summary>
    Private Shared Function FileAperti(file As String) As Integer
        ' Lists the entries under this process's /proc fd folder whose link target matches the
        ' file, one output line per open descriptor; it relies on find and /proc, so it only runs
        ' on Linux.
        Dim psi As New ProcessStartInfo("find", "/proc/" & Process.GetCurrentProcess().Id & "/fd -lname " & file) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            ' RemoveEmptyEntries drops the empty piece after the final newline, so no matching
            ' descriptor counts as 0.
            Return p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
        End Using
    End Function

    ''' <summary>Lo schema, su un database nuovo dello stand-in Jet con una tabella di una riga.</summary>
    <Fact>
    Public Sub OttieniSchema_ExecQrySchema_SoloSchemaEConnessioneChiusa()
        Dim file As String = Path.Combine(Path.GetTempPath(), "TarsuOrmDbTest_" & Guid.NewGuid().ToString("N") & ".mdb")
        ' An empty file is enough here: ExecQry creates the table in it on the next line.
        IO.File.WriteAllBytes(file, {})
        Try
            Dim d As New OrmDb With {.TipoDialettoSQL = OrmDb.SqlDialetto.Access, .NomeDataBase = file}
            d.ExecQry("CREATE TABLE Fabbricati (IdFabbricato INTEGER PRIMARY KEY, Indirizzo TEXT(100))")
            d.ExecQry("INSERT INTO Fabbricati VALUES (1, 'VIA ROMA')")

            Dim tbl As DataTable = Nothing
            ' tbl is passed in as Nothing and comes back with the columns only: the table has one
            ' row, yet Rows stays empty.
            d.ExecQrySchema("SELECT * FROM Fabbricati", tbl)
            Assert.Equal({"IdFabbricato", "Indirizzo"}, tbl.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            Assert.Empty(tbl.Rows)
            Using conn As OdbcConnection = d.OttieniConnesione()
                ' This overload uses the caller's connection; the Using block closes it, which the
                ' descriptor count below depends on.
                d.ExecQrySchema("SELECT * FROM Fabbricati", tbl, conn)
            End Using
            Assert.Equal({"IdFabbricato", "Indirizzo"}, tbl.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            Assert.Empty(tbl.Rows)

            ' Riuscita o no (sotto Mono GetSchema di ODBC non ha i metadati), la connessione si chiude.
            Try
                d.OttieniSchema("Tables", "", "")
            Catch ex As Exception
            End Try
            ' Zero open descriptors shows that every connection opened by ExecQry, ExecQrySchema
            ' and OttieniSchema has been closed.
            Assert.Equal(0, FileAperti(file))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>Il limite dei lock di Jet è un valore numerico (DWORD) nel registro.</summary>
    <Fact>
    Public Sub LockPerFile_ValoreNumerico()
        Dim d = Db(OrmDb.SqlDialetto.Access)
        ' Each pair couples a method with the integer it must leave in the registry; reset comes
        ' last, so the machine ends with the reset value.
        For Each passo In {New KeyValuePair(Of Action, Integer)(AddressOf d.LockPerFileAumenta, &H4C4B40),
                           New KeyValuePair(Of Action, Integer)(AddressOf d.LockPerFileReset, &H251C)}
            passo.Key.Invoke()
            ' The key is reopened after every call, so each check reads what that call just wrote.
            Using hk As RegistryKey = Registry.LocalMachine.OpenSubKey(OrmDb.ACCESS_PATH_MAX_LOCKS_PER_FILE)
                Assert.Equal(RegistryValueKind.DWord, hk.GetValueKind(OrmDb.ACCESS_OPTION_MaxLocksPerFile))
                ' GetValue returns the DWord as a boxed Integer, which equals the expected
                ' Integer; a string value would fail both this check and the kind check above.
                Assert.Equal(passo.Value, hk.GetValue(OrmDb.ACCESS_OPTION_MaxLocksPerFile))
            End Using
        Next
    End Sub

End Class
