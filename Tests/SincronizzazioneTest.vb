Imports System.IO
Imports System.Reflection
Imports Tarsu
Imports Xunit

''' <summary>
''' Le due sincronizzazioni di frmMain ("Sincronizza"): l'SQL che le finestre eseguono in background incrocia i
''' flussi importati con il database LeggiDocfa e con le planimetrie importate.
''' </summary>
Public Class SincronizzazioneTest

    ''' <summary>Il lavoro che la finestra avvia al caricamento, eseguito qui senza mostrarla; il suo risultato.</summary>
    Private Shared Function Sincronizza(finestra As Form) As Object()
        Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
        finestra.GetType().GetMethod("bckSincronizzaCatastoGestionale_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(finestra, {finestra, e})
        Return CType(e.Result, Object())
    End Function

    Private Shared Function Incrociati(flag As String) As String()
        Dim dt As New DataTable
        Dichiarazioni.DB.ExecQry("SELECT Uiu_Id FROM Identificativo WHERE " & flag & "='S'", dt)
        Return Colonna(dt, "Uiu_Id")
    End Function

    <Fact>
    Public Sub SincronizzazioneDocfa_SegnaLeUnitaDelDatabaseLeggiDocfa()
        DatabaseLeggiDocfa(DatabaseConFlussi())
        ' Un incrocio di prima che LeggiDocfa non conferma più.
        Dichiarazioni.DB.ExecQry("UPDATE Identificativo SET IncrociaDocfa='S' WHERE Uiu_Id='1-0'")
        Assert.False(Sincronizzazione.DatiMetriciDocfaSincronizzati)

        Using finestra As New frmSincronizzaDatiMetriciDocfa
            Dim esito As Object() = Sincronizza(finestra)
            Assert.False(CBool(esito(0)), CStr(esito(1)))
        End Using

        ' 12/345/1 di LeggiDocfa è sia 12/345/1 sia 0012/0345/0/0001: chiavi numeriche per valore, denominatore
        ' vuoto o '0' alla pari.
        Assert.Equal({"0-0", "2-0"}, Incrociati("IncrociaDocfa"))
        Assert.True(Sincronizzazione.DatiMetriciDocfaSincronizzati)

        ' Il filtro DOCFA della ricerca fabbricati: 1 presente, 2 assente.
        Dim esplora As New TarsuEsplora
        Assert.Equal({"0-0", "2-0"}, Colonna(esplora.FabbricatoRicerca("", "", "", "", "", "", "", "", "", "", "", False, False, 1), "Uiu_Id"))
        Assert.Equal({"0-1", "1-0", "2-1"}, Colonna(esplora.FabbricatoRicerca("", "", "", "", "", "", "", "", "", "", "", False, False, 2), "Uiu_Id"))
    End Sub

    <Fact>
    Public Sub SincronizzazionePlanimetrie_SegnaLeUnitaConPlanimetria()
        DatabaseConFlussi()
        Dim flusso As String = FileDati(Path.Combine("Planimetrie", "Planimetrie.dat"))
        Call New Planimetrie().EseguiImport(Path.GetDirectoryName(flusso), flusso)
        Assert.False(Sincronizzazione.DatiMetriciPlanimetrieSincronizzati)

        Using finestra As New frmSincronizzaDatiMetriciPlanimetrie
            Dim esito As Object() = Sincronizza(finestra)
            Assert.False(CBool(esito(0)), CStr(esito(1)))
        End Using

        Assert.Equal({"0-0", "0-1", "2-0"}, Incrociati("IncrociaPlanimetria"))
        Assert.True(Sincronizzazione.DatiMetriciPlanimetrieSincronizzati)

        ' Le griglie dei fabbricati (ricerca e fabbricati di un soggetto) portano il flag che apre il visualizzatore.
        Dim esplora As New TarsuEsplora
        Assert.Equal("S", esplora.FabbricatoRicerca("", "12", "346", "", "3", "", "", "", "", "", "", False, False, 0).Rows(0)("IncrociaPlanimetria"))
        Assert.Equal("S", esplora.SoggettiFabbricatiRicerca(True, "01234567890", "BOTTEGA ESEMPIO SRL", "", "", "", "H501").Rows(0)("IncrociaPlanimetria"))
    End Sub

End Class
