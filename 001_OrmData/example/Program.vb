' Esempio di OrmTable sul database Access (qui lo stand-in Jet): un fabbricato con le sue unità
' salvato, modificato e salvato di nuovo, riletto con le entità collegate ed eliminato a cascata.
' Uso: OrmDataEsempio.exe FILE.mdb  (un database esistente e vuoto; l'esempio ne crea le tabelle)
Imports System.Data.Common
Imports Orm.Data

<OrmTableDefinition("Fabbricati")>
Public Class Fabbricato
    Inherits OrmTable

    Public Sub New(Optional db As OrmDb = Nothing, Optional conn As DbConnection = Nothing, Optional trans As DbTransaction = Nothing)
        MyBase.New(db, conn, trans)
    End Sub

    <OrmColumnDefinition("IdFabbricato", GetType(Integer), True)>
    Public Property IdFabbricato As Integer?

    <OrmColumnDefinition("Indirizzo", GetType(String))>
    Public Property Indirizzo As String

    <OrmColumnDefinition("Superficie", GetType(Double))>
    Public Property Superficie As Double?

    ''' <summary>Le unità del fabbricato: la loro colonna IdFabbricato riceve la chiave del fabbricato.</summary>
    <OrmForeignKey("IdFabbricato", "IdFabbricato")>
    Public Property Unita As New List(Of UnitaImmobiliare)

End Class

<OrmTableDefinition("UnitaImmobiliari")>
Public Class UnitaImmobiliare
    Inherits OrmTable

    Public Sub New(Optional db As OrmDb = Nothing, Optional conn As DbConnection = Nothing, Optional trans As DbTransaction = Nothing)
        MyBase.New(db, conn, trans)
    End Sub

    <OrmColumnDefinition("IdUnita", GetType(Integer), True)>
    Public Property IdUnita As Integer?

    <OrmColumnDefinition("IdFabbricato", GetType(Integer))>
    Public Property IdFabbricato As Integer?

    <OrmColumnDefinition("Subalterno", GetType(String))>
    Public Property Subalterno As String

    <OrmColumnDefinition("Superficie", GetType(Double))>
    Public Property Superficie As Double?

End Class

Public Module Program

    Public Function Main(args As String()) As Integer
        Console.OutputEncoding = New Text.UTF8Encoding(False)
        If args.Length <> 1 Then
            Console.WriteLine("Uso: OrmDataEsempio.exe FILE.mdb")
            Return 1
        End If

        Dim db As New OrmDb With {.TipoDialettoSQL = OrmDb.SqlDialetto.Access, .NomeDataBase = args(0)}
        db.ExecQry("CREATE TABLE Fabbricati (IdFabbricato INTEGER PRIMARY KEY, Indirizzo TEXT(100), Superficie DOUBLE)")
        db.ExecQry("CREATE TABLE UnitaImmobiliari (IdUnita INTEGER PRIMARY KEY, IdFabbricato INTEGER, Subalterno TEXT(10), Superficie DOUBLE)")

        ' Inserimento: le chiavi vengono da ProssimoID, le unità ricevono quella del fabbricato.
        Dim f As New Fabbricato(db) With {.Indirizzo = "VIA ROMA 1", .Superficie = 120}
        f.Unita.Add(New UnitaImmobiliare With {.Subalterno = "1", .Superficie = 70})
        f.Unita.Add(New UnitaImmobiliare With {.Subalterno = "2", .Superficie = 50})
        f.SaveChanges(True)
        Console.WriteLine("Inserito il fabbricato " & f.IdFabbricato & " con le unità " & String.Join(", ", f.Unita.Select(Function(u) u.IdUnita)))

        ' Aggiornamento dello stesso oggetto, unità comprese.
        f.Indirizzo = "VIA ROMA 1/A"
        f.Superficie = 125.5
        f.Unita(1).Superficie = 55.5
        f.SaveChanges(True)
        Console.WriteLine("Aggiornato il fabbricato " & f.IdFabbricato)

        ' Rilettura con le entità collegate.
        Dim letto As New Fabbricato(db) With {.IdFabbricato = f.IdFabbricato}
        letto.GetFromDatabase(letto, True)
        Console.WriteLine("Riletto: fabbricato " & letto.IdFabbricato & ", " & letto.Indirizzo & ", superficie " & letto.Superficie)
        For Each u In letto.Unita
            Console.WriteLine("  unità " & u.IdUnita & " (fabbricato " & u.IdFabbricato & "), subalterno " & u.Subalterno & ", superficie " & u.Superficie)
        Next

        ' Eliminazione a cascata: prima le unità, poi il fabbricato.
        letto.Delete(True)
        Dim rimasti As DataTable = Nothing
        db.ExecQry("SELECT (SELECT COUNT(*) FROM Fabbricati) + (SELECT COUNT(*) FROM UnitaImmobiliari)", rimasti)
        Console.WriteLine("Eliminato il fabbricato " & letto.IdFabbricato & " con le sue unità: righe rimaste " & rimasti.Rows(0)(0))
        Return 0
    End Function

End Module
