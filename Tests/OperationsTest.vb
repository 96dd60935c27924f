Imports System.IO
Imports Backup
Imports ICSharpCode.SharpZipLib.Zip
Imports LicenseManager
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' La cartella dei dati è quella di "NomeDatabase" nella configurazione di Leggi Tarsu
''' (BackupFiles "1|Tarsu.mdb*2|ArchivioPlanimetrie").
''' </summary>
Public Class OperationsTest
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the system temp path, made unique by a GUID in
    ''' "N" form (32 hex digits, no hyphens), so runs never share files; Dispose removes the whole
    ''' tree.
    ''' </summary>
    Private ReadOnly radice As String = Path.Combine(Path.GetTempPath(), "TarsuOperationsTest_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly dati As String = Path.Combine(radice, "Dati")
    ''' <summary>
    ''' The archive lives in radice, beside dati rather than inside it, so the files being backed up
    ''' and restored never include the archive itself.
    ''' </summary>
    Private ReadOnly zip As String = Path.Combine(radice, "copia.zip")
    ''' <summary>Aperta a ogni uso: Operations chiude la propria chiave, e sotto Mono questo invalida le altre aperte sullo stesso percorso.</summary>
    Private ReadOnly Property chiave As RegistryKey
        Get
            ' CreateSubKey opens the key and creates it if it is missing, so the getter also works
            ' where the product was never configured; the path comes from the product's
            ' PathConfig.
            Return Registry.CurrentUser.CreateSubKey(ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiTarsu).PathConfig)
        End Get
    End Property
    ''' <summary>
    ''' Holds the registry value found before the constructor overwrote it, or Nothing if there was
    ''' none; Dispose uses it to put the registry back as it was.
    ''' </summary>
    Private ReadOnly nomeDatabasePrecedente As Object

    Public Sub New()
        ' CreateDirectory builds every missing level, so this one call creates radice, dati and
        ' ArchivioPlanimetrie/1, which the tests write into directly.
        Directory.CreateDirectory(Path.Combine(dati, "ArchivioPlanimetrie", "1"))
        ' The old value must be read before the next line replaces it, otherwise Dispose could not
        ' restore it.
        nomeDatabasePrecedente = chiave.GetValue("NomeDatabase")
        ' Points the product's database at a file under dati, so every backup and restore in these
        ' tests works on dati.
        chiave.SetValue("NomeDatabase", Path.Combine(dati, "Tarsu.mdb"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Nothing means the value did not exist before the test; passing False lets DeleteValue
        ' succeed even when a test has already removed it, as the unconfigured-product test does.
        If nomeDatabasePrecedente Is Nothing Then
            chiave.DeleteValue("NomeDatabase", False)
        Else
            chiave.SetValue("NomeDatabase", nomeDatabasePrecedente)
        End If
        ' Runs after the registry is restored, with recursive deletion, so the archives and every
        ' extracted data file go too.
        Directory.Delete(radice, True)
    End Sub

    Private Function Dato(relativo As String) As String
        Return Path.Combine(dati, relativo)
    End Function

    <Fact>
    Public Sub Backup_Restore_RipristinaFileECartelle()
        File.WriteAllText(Dato("Tarsu.mdb"), "db originale")
        File.WriteAllText(Dato("ArchivioPlanimetrie/1/a.tif"), "planimetria")
        ' Escluso.txt is inside dati but not among the configured backup entries, so it must stay
        ' out of the archive.
        File.WriteAllText(Dato("Escluso.txt"), "fuori dal backup")
        Dim op As New Operations()
        op.Backup(ProductInfo.ProductType.LeggiTarsu, zip)
        Using z As New ZipFile(zip)
            ' Assert.Equal on sequences compares order as well, so the archive must hold exactly
            ' the database and then the single drawing, with forward slashes in the entry name.
            Assert.Equal({"Tarsu.mdb", "ArchivioPlanimetrie/1/a.tif"}, z.Cast(Of ZipEntry).Select(Function(v) v.Name))
        End Using

        File.WriteAllText(Dato("Tarsu.mdb"), "db modificato")
        File.Delete(Dato("ArchivioPlanimetrie/1/a.tif"))
        File.WriteAllText(Dato("ArchivioPlanimetrie/1/nuova.tif"), "aggiunta dopo")
        File.Delete(Dato("Escluso.txt"))
        ' Before this restore the database was changed, a.tif deleted, nuova.tif added and
        ' Escluso.txt removed; the assertions check that archived files come back with their old
        ' content while nuova.tif survives and Escluso.txt is not recreated.
        op.Restore(ProductInfo.ProductType.LeggiTarsu, zip)

        Assert.Equal("db originale", File.ReadAllText(Dato("Tarsu.mdb")))
        Assert.Equal("planimetria", File.ReadAllText(Dato("ArchivioPlanimetrie/1/a.tif")))
        Assert.Equal("aggiunta dopo", File.ReadAllText(Dato("ArchivioPlanimetrie/1/nuova.tif")))
        Assert.False(File.Exists(Dato("Escluso.txt")))
    End Sub

    ''' <summary>Una voce con ".." non si estrae fuori dalla cartella temporanea; quella interna si ripristina.</summary>
    <Fact>
    Public Sub Restore_IgnoraVociFuoriCartella()
        ' fuori is where the "../Tarsu.mdb" entry would land if it were extracted one level above
        ' a folder directly under the temp path; deleting it first keeps a leftover file from
        ' failing the assertion.
        Dim fuori = Path.Combine(Path.GetTempPath(), "Tarsu.mdb")
        File.Delete(fuori)
        Using zs As New ZipOutputStream(File.Create(zip))
            For Each voce In {"../Tarsu.mdb", "Tarsu.mdb"}
                zs.PutNextEntry(New ZipEntry(voce))
                ' Each entry's content is its own name, so the final assertion can tell which
                ' entry produced the restored file.
                Dim contenuto = Text.Encoding.UTF8.GetBytes(voce)
                zs.Write(contenuto, 0, contenuto.Length)
            Next
        End Using

        ' Call is required in Visual Basic to invoke a method directly on a New expression as a
        ' statement.
        Call New Operations().Restore(ProductInfo.ProductType.LeggiTarsu, zip)

        Assert.False(File.Exists(fuori))
        Assert.Equal("Tarsu.mdb", File.ReadAllText(Dato("Tarsu.mdb")))
    End Sub

    ''' <summary>RestoreAll non ripristina i file rimasti nella cartella temporanea da un ripristino precedente.</summary>
    <Fact>
    Public Sub RestoreAll_IgnoraFileDiEstrazioniPrecedenti()
        File.WriteAllText(Dato("Tarsu.mdb"), "db vecchio")
        Dim op As New Operations()
        op.Backup(ProductInfo.ProductType.LeggiTarsu, zip)
        ' This restore leaves its extracted files behind; the first archive contains Tarsu.mdb
        ' with "db vecchio".
        op.Restore(ProductInfo.ProductType.LeggiTarsu, zip)
        File.Delete(Dato("Tarsu.mdb"))
        File.WriteAllText(Dato("ArchivioPlanimetrie/1/a.tif"), "planimetria")
        ' Tarsu.mdb was deleted just before, so the second archive holds only a.tif; RestoreAll
        ' must therefore leave the "db attuale" written afterwards untouched instead of picking up
        ' the stale copy from the earlier extraction.
        op.Backup(ProductInfo.ProductType.LeggiTarsu, zip)

        File.WriteAllText(Dato("Tarsu.mdb"), "db attuale")
        op.RestoreAll(zip)
        Assert.Equal("db attuale", File.ReadAllText(Dato("Tarsu.mdb")))
    End Sub

    ''' <summary>Un prodotto senza "NomeDatabase" si salta: BackupAll termina e RestoreAll non scrive nella radice.</summary>
    <Fact>
    Public Sub BackupAll_RestoreAll_SaltanoProdottoNonConfigurato()
        File.WriteAllText(Dato("Tarsu.mdb"), "db")
        Dim op As New Operations()
        op.Backup(ProductInfo.ProductType.LeggiTarsu, zip)
        ' The archive written just before still contains Tarsu.mdb, but from here on the product
        ' has no database path, so it counts as unconfigured.
        chiave.DeleteValue("NomeDatabase")
        Dim tutti = Path.Combine(radice, "tutti.zip")

        op.BackupAll(tutti)
        Using z As New ZipFile(tutti)
            Assert.DoesNotContain("Tarsu.mdb", z.Cast(Of ZipEntry).Select(Function(v) v.Name))
        End Using
        ' fuori is Tarsu.mdb at the root of the volume that holds dati, the place RestoreAll must
        ' not write to; the Finally removes it even when the assertion fails.
        Dim fuori = Path.Combine(Path.GetPathRoot(dati), "Tarsu.mdb")
        Try
            op.RestoreAll(zip)
            Assert.False(File.Exists(fuori))
        Finally
            File.Delete(fuori)
        End Try
    End Sub

End Class
