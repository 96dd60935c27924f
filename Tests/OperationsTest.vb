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

    Private ReadOnly radice As String = Path.Combine(Path.GetTempPath(), "TarsuOperationsTest_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly dati As String = Path.Combine(radice, "Dati")
    Private ReadOnly zip As String = Path.Combine(radice, "copia.zip")
    Private ReadOnly chiave As RegistryKey
    Private ReadOnly nomeDatabasePrecedente As Object

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(dati, "ArchivioPlanimetrie", "1"))
        chiave = Registry.CurrentUser.CreateSubKey(ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiTarsu).PathConfig)
        nomeDatabasePrecedente = chiave.GetValue("NomeDatabase")
        chiave.SetValue("NomeDatabase", Path.Combine(dati, "Tarsu.mdb"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If nomeDatabasePrecedente Is Nothing Then
            chiave.DeleteValue("NomeDatabase", False)
        Else
            chiave.SetValue("NomeDatabase", nomeDatabasePrecedente)
        End If
        Directory.Delete(radice, True)
    End Sub

    Private Function Dato(relativo As String) As String
        Return Path.Combine(dati, relativo)
    End Function

    <Fact>
    Public Sub Backup_Restore_RipristinaFileECartelle()
        File.WriteAllText(Dato("Tarsu.mdb"), "db originale")
        File.WriteAllText(Dato("ArchivioPlanimetrie/1/a.tif"), "planimetria")
        File.WriteAllText(Dato("Escluso.txt"), "fuori dal backup")
        Dim op As New Operations()
        op.Backup(ProductInfo.ProductType.LeggiTarsu, zip)
        Using z As New ZipFile(zip)
            Assert.Equal({"Tarsu.mdb", "ArchivioPlanimetrie/1/a.tif"}, z.Cast(Of ZipEntry).Select(Function(v) v.Name))
        End Using

        File.WriteAllText(Dato("Tarsu.mdb"), "db modificato")
        File.Delete(Dato("ArchivioPlanimetrie/1/a.tif"))
        File.WriteAllText(Dato("ArchivioPlanimetrie/1/nuova.tif"), "aggiunta dopo")
        File.Delete(Dato("Escluso.txt"))
        op.Restore(ProductInfo.ProductType.LeggiTarsu, zip)

        Assert.Equal("db originale", File.ReadAllText(Dato("Tarsu.mdb")))
        Assert.Equal("planimetria", File.ReadAllText(Dato("ArchivioPlanimetrie/1/a.tif")))
        Assert.Equal("aggiunta dopo", File.ReadAllText(Dato("ArchivioPlanimetrie/1/nuova.tif")))
        Assert.False(File.Exists(Dato("Escluso.txt")))
    End Sub

    ''' <summary>Una voce con ".." non si estrae fuori dalla cartella temporanea; quella interna si ripristina.</summary>
    <Fact>
    Public Sub Restore_IgnoraVociFuoriCartella()
        Dim fuori = Path.Combine(Path.GetTempPath(), "Tarsu.mdb")
        File.Delete(fuori)
        Using zs As New ZipOutputStream(File.Create(zip))
            For Each voce In {"../Tarsu.mdb", "Tarsu.mdb"}
                zs.PutNextEntry(New ZipEntry(voce))
                Dim contenuto = Text.Encoding.UTF8.GetBytes(voce)
                zs.Write(contenuto, 0, contenuto.Length)
            Next
        End Using

        Call New Operations().Restore(ProductInfo.ProductType.LeggiTarsu, zip)

        Assert.False(File.Exists(fuori))
        Assert.Equal("Tarsu.mdb", File.ReadAllText(Dato("Tarsu.mdb")))
    End Sub

End Class
