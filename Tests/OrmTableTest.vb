Imports System.Data.Common
Imports System.IO
Imports Orm.Data
Imports OrmDataEsempio
Imports Xunit

''' <summary>
''' OrmTable su un database nuovo dello stand-in Jet (un file vuoto è un database SQLite vuoto),
''' con le tabelle create da OrmDb.ExecQry e le entità dell'esempio di OrmData (Fabbricato, UnitaImmobiliare).
''' </summary>
Public Class OrmTableTest
    Implements IDisposable

    ''' <summary>Una colonna di un tipo che OrmTable non sa scrivere.</summary>
    <OrmTableDefinition("UnitaImmobiliari")>
    Public Class UnitaNonScrivibile
        Inherits OrmTable
        ''' <summary>
        ''' The table column Subalterno is TEXT, but this property is Boolean, the type whose write
        ''' is expected to fail.
        ''' </summary>
        <OrmColumnDefinition("IdUnita", GetType(Integer), True)>
        Public Property IdUnita As Integer?
        <OrmColumnDefinition("IdFabbricato", GetType(Integer))>
        Public Property IdFabbricato As Integer?
        <OrmColumnDefinition("Subalterno", GetType(Boolean))>
        Public Property Subalterno As Boolean
    End Class

    <OrmTableDefinition("Fabbricati")>
    Public Class FabbricatoConUnitaNonScrivibile
        Inherits OrmTable
        <OrmColumnDefinition("IdFabbricato", GetType(Integer), True)>
        Public Property IdFabbricato As Integer?
        ''' <summary>
        ''' Links each child's IdFabbricato to the parent's key, so SaveChanges(True) also writes
        ''' the children in the list.
        ''' </summary>
        <OrmForeignKey("IdFabbricato", "IdFabbricato")>
        Public Property Unita As New List(Of UnitaNonScrivibile)
    End Class

    ''' <summary>
    ''' No column carries the primary-key flag (the third argument of OrmColumnDefinition), which
    ''' makes this type fit the rejection tests.
    ''' </summary>
    <OrmTableDefinition("Fabbricati")>
    Public Class FabbricatoSenzaChiave
        Inherits OrmTable
        <OrmColumnDefinition("Indirizzo", GetType(String))>
        Public Property Indirizzo As String
    End Class

    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), "TarsuOrmTableTest_" & Guid.NewGuid().ToString("N") & ".mdb")
    Private ReadOnly db As OrmDb

    Public Sub New()
        IO.File.WriteAllBytes(file, {})
        db = New OrmDb With {.TipoDialettoSQL = OrmDb.SqlDialetto.Access, .NomeDataBase = file}
        ' UnitaImmobiliari has no foreign-key constraint on IdFabbricato, so the cascading delete
        ' checked below comes from the ORM, not from the database.
        db.ExecQry("CREATE TABLE Fabbricati (IdFabbricato INTEGER PRIMARY KEY, Indirizzo TEXT(100), Superficie DOUBLE)")
        db.ExecQry("CREATE TABLE UnitaImmobiliari (IdUnita INTEGER PRIMARY KEY, IdFabbricato INTEGER, Subalterno TEXT(10), Superficie DOUBLE)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(file)
    End Sub

    Private Function Righe(sql As String) As String()
        Dim dt As DataTable = Nothing
        db.ExecQry(sql, dt)
        ' String.Join calls ToString on each item: DBNull gives an empty string ("0|VIA ROMA|")
        ' and the Double uses the current culture, hence "120,5".
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub SaveChanges_Aggiorna_Rilegge_EliminaACascata()
        ' The address holds a quote and a "?", both of which need special quoting in Access
        ' literals, so the round trip checks the escaping.
        Dim f As New Fabbricato(db) With {.Indirizzo = "VIA DELL'ORTO 1?", .Superficie = 120.5}
        f.Unita.Add(New UnitaImmobiliare With {.Subalterno = "1"})
        f.Unita.Add(New UnitaImmobiliare With {.Subalterno = "2"})
        f.SaveChanges(True)
        Assert.Equal({"0|VIA DELL'ORTO 1?|120,5"}, Righe("SELECT * FROM Fabbricati"))
        ' Keys start at 0: the building gets 0, its units 0 and 1, and each unit receives the
        ' parent's key 0 in IdFabbricato.
        Assert.Equal({"0|0|1", "1|0|2"}, Righe("SELECT IdUnita, IdFabbricato, Subalterno FROM UnitaImmobiliari ORDER BY IdUnita"))

        ' Lo stesso oggetto salvato di nuovo aggiorna, unità nuova compresa.
        f.Indirizzo = "VIA ROMA 2"
        f.Unita(1).Subalterno = "2A"
        f.Unita.Add(New UnitaImmobiliare With {.Subalterno = "3"})
        ' The same object saved again updates row 0 instead of inserting, changes unit 1 and gives
        ' the new unit the next key, 2.
        f.SaveChanges(True)
        Assert.Equal({"0|VIA ROMA 2|120,5"}, Righe("SELECT * FROM Fabbricati"))
        Assert.Equal({"0|0|1", "1|0|2A", "2|0|3"}, Righe("SELECT IdUnita, IdFabbricato, Subalterno FROM UnitaImmobiliari ORDER BY IdUnita"))

        Dim letto As New Fabbricato(db) With {.IdFabbricato = 0}
        ' Only the key is set beforehand; the True argument also loads the units, whose order is
        ' not defined, so they are sorted before comparing.
        letto.GetFromDatabase(letto, True)
        Assert.Equal("VIA ROMA 2", letto.Indirizzo)
        Assert.Equal(120.5, letto.Superficie)
        Assert.Equal({"1", "2A", "3"}, letto.Unita.Select(Function(u) u.Subalterno).OrderBy(Function(s) s))

        letto.Delete(True)
        Assert.Empty(Righe("SELECT * FROM Fabbricati"))
        Assert.Empty(Righe("SELECT IdUnita, IdFabbricato, Subalterno FROM UnitaImmobiliari"))
        ' After the delete, reading the same key throws a plain Exception with this exact message.
        Dim ex = Assert.Throws(Of Exception)(Sub() letto.GetFromDatabase(letto))
        Assert.Equal("Entità non presente nel database", ex.Message)
    End Sub

    ''' <summary>Una unità che non si può scrivere annulla anche l'inserimento del fabbricato.</summary>
    <Fact>
    Public Sub SaveChanges_ErroreSuUnaCollegata_Annulla()
        Dim f As New FabbricatoConUnitaNonScrivibile With {.Db = db}
        f.Unita.Add(New UnitaNonScrivibile With {.Subalterno = True})
        ' The child fails on its Boolean column after the building would already have been
        ' inserted; both tables being empty shows the two writes are undone together.
        Dim ex = Assert.Throws(Of NotImplementedException)(Sub() f.SaveChanges(True))
        Assert.Contains("System.Boolean", ex.Message)
        Assert.Empty(Righe("SELECT * FROM Fabbricati"))
        Assert.Empty(Righe("SELECT IdUnita, IdFabbricato, Subalterno FROM UnitaImmobiliari"))
    End Sub

    ''' <summary>Anche al secondo salvataggio dello stesso oggetto un errore annulla l'aggiornamento.</summary>
    <Fact>
    Public Sub SaveChanges_ErroreAlSecondoSalvataggio_Annulla()
        Dim f As New Fabbricato(db) With {.Indirizzo = "VIA ROMA"}
        f.Unita.Add(New UnitaImmobiliare With {.Subalterno = "1"})
        f.SaveChanges(True)

        f.Indirizzo = "VIA NUOVA"
        ' IdUnita 0 already belongs to the first unit, so inserting this one breaks the primary
        ' key and the database throws.
        f.Unita.Add(New UnitaImmobiliare With {.IdUnita = 0, .Subalterno = "chiave doppia"})
        Assert.ThrowsAny(Of DbException)(Sub() f.SaveChanges(True))
        ' The address change made before the failure is rolled back as well: the row still reads
        ' VIA ROMA with an empty Superficie.
        Assert.Equal({"0|VIA ROMA|"}, Righe("SELECT * FROM Fabbricati"))
        Assert.Equal({"0|0|1"}, Righe("SELECT IdUnita, IdFabbricato, Subalterno FROM UnitaImmobiliari"))
    End Sub

    <Theory>
    <InlineData("aggiorna", "Nessuna chiave primaria specificata per l'aggiornamento del tipo")>
    <InlineData("elimina", "Nessuna chiave primaria specificata per l'eliminazione del tipo")>
    <InlineData("leggi", "Non esistono chiavi primarie per estrarre l'oggetto dal database")>
    <InlineData("aggiorna senza valore", "Chiave primaria per il campo IdFabbricato del tipo")>
    <InlineData("elimina senza valore", "Chiave primaria per il campo IdFabbricato del tipo")>
    Public Sub SenzaChiavePrimaria_Rifiuta(operazione As String, messaggio As String)
        db.ExecQry("INSERT INTO Fabbricati (IdFabbricato, Indirizzo) VALUES (7, 'VIA ROMA')")
        ' EntityFromDatabase = True sends SaveChanges down the update path; senzaValore has a key
        ' column, but IdFabbricato is left at Nothing.
        Dim senzaChiave As New FabbricatoSenzaChiave With {.Db = db, .Indirizzo = "VIA NUOVA", .EntityFromDatabase = True}
        Dim senzaValore As New Fabbricato(db) With {.Indirizzo = "VIA NUOVA", .EntityFromDatabase = True}
        Dim azioni As New Dictionary(Of String, Action) From {
            {"aggiorna", Sub() senzaChiave.SaveChanges()},
            {"elimina", Sub() senzaChiave.Delete()},
            {"leggi", Sub() senzaChiave.GetFromDatabase(senzaChiave)},
            {"aggiorna senza valore", Sub() senzaValore.SaveChanges()},
            {"elimina senza valore", Sub() senzaValore.Delete()}}

        ' Assert.Throws requires exactly Exception, not a subclass; StartsWith is used because the
        ' messages go on with the type name.
        Dim ex = Assert.Throws(Of Exception)(azioni(operazione))
        Assert.StartsWith(messaggio, ex.Message)
        ' For every operation the existing row 7 must remain unchanged.
        Assert.Equal({"7|VIA ROMA|"}, Righe("SELECT * FROM Fabbricati"))
    End Sub

End Class
