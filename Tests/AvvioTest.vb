Imports Tarsu
Imports Xunit

Public Class AvvioTest

    <Fact>
    Public Sub Login_CredenzialiDelReadme()
        DatabaseDiProva.NuovoDatabase()
        Assert.True(Sicurezza.ControllaUsername("admin", "admin"))
        Assert.False(Sicurezza.ControllaUsername("admin", "sbagliata"))
    End Sub

End Class
