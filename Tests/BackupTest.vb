Imports System.IO
Imports Backup
Imports LicenseManager
Imports Tarsu
Imports Xunit

''' <summary>
''' "Backup Database" del menu File: frmBackup.Init(LeggiTarsu) fa eseguire Operations per Leggi Tarsu
''' sul database configurato (la finestra chiude ogni operazione con un messaggio, qui non mostrato).
''' </summary>
Public Class BackupTest

    <Fact>
    Public Sub Backup_Restore_RiportaIlDatabaseAlloStatoSalvato()
        Dim database = DatabaseDiProva.NuovoDatabase()
        Dim radice = Path.GetFullPath(Path.Combine(database, "..", "..", ".."))
        Dim copia = Path.Combine(radice, "Leggi Tarsu.bak")

        Call New Operations().Backup(ProductInfo.ProductType.LeggiTarsu, copia)
        Sicurezza.CambiaPassword("admin", "admin", "cambiata")
        Assert.False(Sicurezza.ControllaUsername("admin", "admin"))

        Call New Operations().Restore(ProductInfo.ProductType.LeggiTarsu, copia)
        Assert.True(Sicurezza.ControllaUsername("admin", "admin"))
        Assert.False(Sicurezza.ControllaUsername("admin", "cambiata"))
        Directory.Delete(radice, True)
    End Sub

End Class
