Imports Orm.Data
Imports Xunit

Public Class OrmDbTest

    Private Shared Function Db(dialetto As OrmDb.SqlDialetto) As OrmDb
        Return New OrmDb With {.TipoDialettoSQL = dialetto}
    End Function

    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, "l'erba?", "'l''erba'& chr(63) &''")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, "l'erba?", "'l''erba?'")>
    <InlineData(OrmDb.SqlDialetto.Access, Nothing, "''")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, Nothing, "''")>
    Public Sub fStr_RaddoppiaApici(dialetto As OrmDb.SqlDialetto, testo As String, atteso As String)
        Assert.Equal(atteso, Db(dialetto).fStr(testo))
    End Sub

    <Theory>
    <InlineData(Nothing, "NULL")>
    <InlineData("  ", "NULL")>
    <InlineData("3,5", "3.5")>
    <InlineData("-12", "-12")>
    <InlineData(2.5, "2.5")>
    Public Sub fNum_Letterale(valore As Object, atteso As String)
        Assert.Equal(atteso, Db(OrmDb.SqlDialetto.Access).fNum(valore))
    End Sub

    <Theory>
    <InlineData("abc")>
    <InlineData("1 OR 1=1")>
    <InlineData("1;DELETE FROM T")>
    Public Sub fNum_RifiutaNonNumero(valore As String)
        Assert.Throws(Of ArgumentException)(Function() Db(OrmDb.SqlDialetto.SQLServer).fNum(valore))
    End Sub

    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, "IIf(a=1,'s','n')", "IIf(X IS NULL,'',CStr(X))", "CLng(X)")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, "CASE  WHEN a=1 THEN 's' ELSE 'n' END ", "CAST(X AS varchar(8000))", "CAST(X AS bigint)")>
    Public Sub IIf_fCnStr_fCnLng(dialetto As OrmDb.SqlDialetto, attesoIIf As String, attesoStr As String, attesoLng As String)
        Dim d = Db(dialetto)
        Assert.Equal(attesoIIf, d.IIf("a=1", "'s'", "'n'"))
        Assert.Equal(attesoStr, d.fCnStr("X"))
        Assert.Equal(attesoLng, d.fCnLng("X"))
    End Sub

    <Theory>
    <InlineData(OrmDb.SqlDialetto.Access, "Cstr(IIf(Nome IS NULL,'',Nome)) & Cstr(IIf('-' IS NULL,'','-'))")>
    <InlineData(OrmDb.SqlDialetto.SQLServer, "CASE  WHEN CAST(Nome AS VARCHAR(1000)) = '' OR CAST(Nome AS VARCHAR(1000)) IS NULL THEN '' ELSE CAST(Nome AS VARCHAR(1000)) END  + '-'")>
    Public Sub Concat_CampiELetterali(dialetto As OrmDb.SqlDialetto, atteso As String)
        Assert.Equal(atteso, Db(dialetto).Concat("Nome", "'-'"))
    End Sub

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
        Dim elenco = valori.Split("|"c).ToList()
        Assert.Equal(atteso, Db(OrmDb.SqlDialetto.SQLServer).PreparaFiltroIn(elenco, "CF", filtroLike, numerico))
    End Sub

End Class
