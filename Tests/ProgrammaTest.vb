Imports System.IO
Imports Orm.Data
Imports System.Windows.Forms
Imports Tarsu
Imports Xunit

''' <summary>
''' Conversioni dei campi dei tracciati (InfoField), le funzioni di Fn usate dai lavori e il file CSV esportato.
''' </summary>
Public Class ProgrammaTest

    Public Sub New()
        ' Dichiarazioni.DB is shared, so each test instance sets the Access dialect again before
        ' building the SQL literals checked below.
        Dichiarazioni.DB.TipoDialettoSQL = OrmDb.SqlDialetto.Access
    End Sub

    <Theory>
    <InlineData(InfoField.Tipo.Alfanumerico, "A| 0012 |B", "'12'")>
    <InlineData(InfoField.Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri, "A|VIA    ROMA|B", "'VIA ROMA'")>
    <InlineData(InfoField.Tipo.Numerico, "A|0012,5|B", "12.5")>
    <InlineData(InfoField.Tipo.Numerico, "A|XY|B", "NULL")>
    <InlineData(InfoField.Tipo.NumericoIIIIIIIDD, "A|5|B", "0.05")>
    <InlineData(InfoField.Tipo.DataGGMMAAAA, "A|00052013|B", "'01/05/2013'")>
    <InlineData(InfoField.Tipo.DataAAMMGG, "A|130415|B", "'15/04/2013'")>
    Public Sub OttieniValorePosizionaleDB_Conversioni(tipo As InfoField.Tipo, riga As String, atteso As String)
        ' With these arguments the value comes from the middle "|" field: " 0012 " → '12',
        ' "0012,5" → 12.5, "XY" → NULL, "5" with two implied decimals → 0.05, day 00 → 01, and
        ' "130415" read as YYMMDD → 15/04/2013.
        Dim campo As New InfoField("Campo", tipo, 1, 0)
        Assert.Equal(atteso, campo.OttieniValorePosizionaleDB(riga))
    End Sub

    <Fact>
    Public Sub OttieniValorePosizionaleDB_RipetizioniVuotiESostituzioni()
        Dim campo As New InfoField("Campo", InfoField.Tipo.Alfanumerico, 1, 0, False, {"-"}, True, True, 2, 3, {"/", "."})
        Dim finiti As Boolean = False
        ' Repetition 0 reads "a/b" and replaces "/" with ".", giving 'a.b'.
        Assert.Equal("'a.b'", campo.OttieniValorePosizionaleDB("x|a/b|y|-|z", False, "|", 0, 2, finiti))
        Assert.Equal("''", campo.OttieniValorePosizionaleDB("x|a/b|y|-|z", False, "|", 1, 2, finiti))
        Assert.False(finiti)
        ' Repetition 1 yields '' without setting finiti; repetition 2 also yields '' but sets it,
        ' so finiti tells an empty value apart from the end of the repetitions.
        Assert.Equal("''", campo.OttieniValorePosizionaleDB("x|a/b|y|-|z", False, "|", 2, 2, finiti))
        Assert.True(finiti)
    End Sub

    <Fact>
    Public Sub FormattaValoreDB_DateEConfronto()
        Dim campo As New InfoField("Data", InfoField.Tipo.DataAAAAMMGG, 0, 0)
        Assert.Equal("'15/04/2013'", campo.FormattaValoreDB("20130415"))
        ' The True argument switches to the Access date literal #yyyy/mm/dd# in place of the
        ' quoted dd/mm/yyyy text.
        Assert.Equal("#2013/04/15#", campo.FormattaValoreDB("20130415", True))
        ' Otto zeri: data mancante.
        Assert.Equal("NULL", campo.FormattaValoreDB("00000000"))
        campo.TipoDato = InfoField.Tipo.Data
        ' The same object with TipoDato changed reads a dotted date with a time and keeps only the
        ' date.
        Assert.Equal("'15/04/2013'", campo.FormattaValoreDB("15.04.2013 10:30"))
    End Sub

    <Fact>
    Public Sub ImportiConPocheCifre_DecimaliCompletatiConZeri()
        ' The last two digits are decimals: "005" → 0.05.
        Assert.Equal("0.05", New InfoField("Importo", InfoField.Tipo.NumericoIIIIIIIDD, 0, 0).FormattaValoreDB("005"))
        ' The four characters after "X" are read ("0045"), with three implied decimals → 0.045.
        Assert.Equal("0.045", New InfoField("Importo", InfoField.Tipo.NumericoIIIIIIIDDD, 1, 4).OttieniValoreDB("X0045"))
    End Sub

    <Fact>
    Public Sub EsportaGrigliaHtml_RigaNuovaECelleVuote()
        Using grd As New DataGridView
            grd.Columns.Add("CF", "Cod. Fisc")
            grd.Columns.Add("Nome", "Nome")
            ' With the default AllowUserToAddRows the grid also has an empty new row, and the
            ' second cell here is Nothing; the export must cope with both.
            grd.Rows.Add("RSSMRA", Nothing)
            Dim testo As String = IO.File.ReadAllText(Fn.EsportaGrigliaHtml(grd, "griglia.html", "Soggetti"))
            Assert.Contains("<td>RSSMRA</td>", testo)
        End Using
    End Sub

    <Fact>
    Public Sub Fn_FunzioniDeiLavori()
        Assert.Equal("12", Fn.RimuoviZeroIniziale("0012"))
        ' Trailing zeros and spaces after the comma are removed: "1,500 " → "1,5".
        Assert.Equal("1,5", Fn.RimuoviZeroSpazioFinale("1,500 "))
        Assert.Equal("12,50", Fn.FormattaVirgola("12.5"))
        ' The result always has two decimals after a comma: "12.5" → "12,50", "7" → "7,00".
        Assert.Equal("7,00", Fn.FormattaVirgola("7"))
        Assert.True(Fn.IsLong("0012"))
        Assert.False(Fn.IsLong("12a"))
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(file, "a" & vbCrLf & "b" & vbCrLf)
        ' Two lines each ending in CRLF count as 2; the final line break does not add an empty
        ' line.
        Assert.Equal(2, Fn.FileOttieniNumeroRighe(file))
    End Sub

    <Fact>
    Public Sub EsportaCSV_IntestazioneRigheEVirgolette()
        Dim tabella As New DataTable
        tabella.Columns.Add("CF")
        tabella.Columns.Add("Indirizzo")
        tabella.Rows.Add("RSSMRA", "VIA ROMA; 12")
        tabella.Rows.Add("BNCLGU", "DETTO ""IL"" BIANCO")
        tabella.Rows.Add(DBNull.Value, "X")
        Dim frm As New frmEsportCSV With {.DatiExport = tabella, .TipoEsportDati = frmEsportCSV.TipoEsport.Soggetti}
        Dim file As String = Path.GetTempFileName()
        frm.EsportaCSV(file)
        ' The header holds the column names; a field containing ";" is quoted, inner quotes are
        ' doubled, and DBNull becomes an empty field.
        Assert.Equal({"CF;Indirizzo", "RSSMRA;""VIA ROMA; 12""", "BNCLGU;""DETTO """"IL"""" BIANCO""", ";X"}, IO.File.ReadAllLines(file))
    End Sub

End Class
