' Stand-in per la libreria di aggiornamento in linea (Updater) e il suo server, che qui non si possono avere.
' L'ultima build disponibile si legge da un file locale, indicato dalla chiave "Updater.Sorgente"
' dell'appSettings del programma (percorso assoluto o relativo alla cartella del programma).
Imports System.Configuration
Imports System.IO

Namespace Classi

    Public Class Aggiornamento

        Public Const CHIAVE_SORGENTE As String = "Updater.Sorgente"

        ''' <summary>
        ''' Confronta la build data con l'ultima disponibile nella sorgente e, se richiesto, lo dice all'utente.
        ''' Una sorgente mancante o illeggibile genera un'eccezione.
        ''' </summary>
        ''' <returns>True se esiste una build più recente</returns>
        Public Function ControllaAggiornamento(ByVal build As Integer, ByVal mostraMessaggi As Boolean) As Boolean
            Dim sorgente As String = ConfigurationManager.AppSettings(CHIAVE_SORGENTE)
            If String.IsNullOrEmpty(sorgente) Then Throw New ConfigurationErrorsException("Sorgente degli aggiornamenti non configurata (" & CHIAVE_SORGENTE & ")")
            sorgente = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sorgente)

            Dim ultimaBuild As Integer = Integer.Parse(File.ReadAllLines(sorgente)(0).Trim())
            Dim nuova As Boolean = ultimaBuild > build

            If mostraMessaggi Then
                If nuova Then
                    MessageBox.Show("È disponibile la build " & ultimaBuild & " (installata: build " & build & ").", "Aggiornamenti", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Il programma è aggiornato (build " & build & ").", "Aggiornamenti", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Return nuova
        End Function

    End Class

End Namespace
