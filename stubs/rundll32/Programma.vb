' Stand-in per rundll32.exe di Windows con il visualizzatore di immagini (shimgvw.dll,ImageView_Fullscreen),
' che Leggi Tarsu usa per mostrare le planimetrie e che qui non si può avere. Sta sul PATH del comando di
' avvio: scrive su standard output la riga ricevuta e mostra in una finestra l'immagine indicata.
' Uso: rundll32.exe shimgvw.dll,ImageView_Fullscreen FILE
Imports System.IO

Module Programma

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.WriteLine("rundll32 (stand-in): uso rundll32.exe shimgvw.dll,ImageView_Fullscreen FILE")
            Return 1
        End If
        ' Il percorso arriva senza virgolette, come lo passa il programma, e può essere spezzato dagli spazi.
        Dim ricevuto As String = String.Join(" ", args, 1, args.Length - 1)
        Console.WriteLine("rundll32 (stand-in): " & args(0) & " " & ricevuto)
        Dim file As String = TrovaFile(ricevuto.Replace("\", "/"))
        If file Is Nothing Then
            Console.WriteLine("rundll32 (stand-in): immagine non trovata " & ricevuto)
            Return 2
        End If

        Dim finestra As New Form With {.Text = "Planimetria - " & file, .Width = 800, .Height = 600}
        Try
            finestra.Controls.Add(New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .Image = Image.FromFile(file)})
        Catch ex As Exception
            finestra.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Text = file & vbCrLf & "(immagine non leggibile: " & ex.Message & ")"})
        End Try
        Application.Run(finestra)
        Return 0
    End Function

    ''' <summary>
    ''' Mono legge gli argomenti come una shell e toglie le barre \ di un percorso di Windows non tra
    ''' virgolette: "/dati\Archivio\3\P.001" arriva come "/dati" seguito da "Archivio3P.001". Dalla parte del
    ''' percorso che esiste, il file si ritrova scendendo nelle cartelle i cui nomi compongono il resto.
    ''' </summary>
    Private Function TrovaFile(percorso As String) As String
        If File.Exists(percorso) Then Return percorso
        Dim i As Integer = percorso.LastIndexOf("/"c)
        While i > 0 AndAlso Not Directory.Exists(percorso.Substring(0, i))
            i = percorso.LastIndexOf("/"c, i - 1)
        End While
        If i < 0 Then Return Nothing
        Return Cerca(If(i = 0, "/", percorso.Substring(0, i)), percorso.Substring(i + 1))
    End Function

    Private Function Cerca(cartella As String, resto As String) As String
        For Each voce As String In Directory.GetFileSystemEntries(cartella)
            Dim nome As String = Path.GetFileName(voce)
            If File.Exists(voce) AndAlso String.Equals(nome, resto, StringComparison.OrdinalIgnoreCase) Then Return voce
            If Directory.Exists(voce) AndAlso resto.StartsWith(nome, StringComparison.OrdinalIgnoreCase) Then
                Dim trovato As String = Cerca(voce, resto.Substring(nome.Length).TrimStart("/"c))
                If trovato IsNot Nothing Then Return trovato
            End If
        Next
        Return Nothing
    End Function

End Module
