' Stand-in per l'eseguibile di GEDAT (Gedat.exe), il prodotto collegato a cui Leggi Tarsu invia le azioni
' (ProductLink.SendAction), che qui non si può avere. Avviato, scrive la riga di comando ricevuta e la
' prima riga del Comandi.dat che sta accanto a lui, cioè l'ultima azione ricevuta.
Imports System.IO

Module Programma

    Sub Main(args As String())
        Console.WriteLine("GEDAT (stand-in) avviato con: " & String.Join(" ", args))
        Dim comandi As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Comandi.dat")
        If File.Exists(comandi) Then
            Dim righe As String() = File.ReadAllLines(comandi)
            Console.WriteLine("Comandi.dat: " & If(righe.Length > 0, righe(0), ""))
        Else
            Console.WriteLine("Comandi.dat: assente")
        End If
    End Sub

End Module
