''' <summary>
''' Passes commands from this program to other product executables through a text file named
''' Comandi.dat, kept in the same folder as the target executable. SendAction puts a comma-separated
''' line at the top of that file and then starts the product if it is not running. Inside the
''' product, GetAction reads only the first line, and SetActionAsRead puts a "*" line above it to
''' mark it consumed. The executable's path is read from the current-user registry; when it is
''' absent, the largest matching file is searched for one folder above this assembly's folder, and
''' the result is cached back to the registry.
''' </summary>
Public Class ProductLink

#Region " Public Const "

#Region " Actions "

    ''' <summary>
    ''' One command and its arguments, encoded on a single line as Comando,param1,param2 by
    ''' SendAction and decoded by GetAction.
    ''' </summary>
    Public Class Azione
        Public Property Comando As String
        Public Property Parametri As New List(Of String)
    End Class

    Private Const CAR_SEPARATORE = ","
    ''' <summary>
    ''' Commas inside a parameter are written as this token so that splitting keeps the count. For
    ''' example, Comando "Apri" with parameter "a,b" is written as "Apri,a\o\b" and read back as
    ''' "a,b".
    ''' </summary>
    Private Const CAR_ESCAPESEPARATORE = "\o\"
    ''' <summary>
    ''' SetActionAsRead writes this marker as the new first line, so GetAction then reports no
    ''' pending action.
    ''' </summary>
    Private Const CAR_AZIONE_LETTA = "*"

    Public Const FILE_COMANDI = "Comandi.dat"

    ''' <summary>
    ''' Each prefix is three characters long, because GetParams compares exactly the first three
    ''' characters of each argument.
    ''' </summary>
    Public Const CMD_COMANDO_LICENZA = "/L_"
    Public Const CMD_COMANDO_USERNAME = "/U_"
    Public Const CMD_COMANDO_PASSWORD = "/P_"

    Public Const GEPRA_CMD_RICERCA_INCROCIATA_CF = "RicercaIncrociata_CF"
    Public Const GEPRA_CMD_RICERCA_INCROCIATA_DENOM = "RicercaIncrociata_DENOMINAZIONE"
    Public Const GEPRA_CMD_RICERCA_INCROCIATA_IDENT = "RicercaIncrociata_IDENTIFICATIVO"
    Public Const GEPRA_CMD_ACCERTAMENTO = "Accertamento"

    ''' <summary>
    ''' Several product groups share the same strings, so the receiver can tell commands apart only
    ''' by Comando text, not by product.
    ''' </summary>
    Public Const TARSU_CMD_ESPLORA_DATI_CF = "EsploraDati_CF"
    Public Const TARSU_CMD_ESPLORA_DATI_DENOMINAZIONE = "EsploraDati_DEN"
    Public Const TARSU_CMD_ESPLORA_DATI_IDIMMOBB = "EsploraDati_IMM"
    Public Const TARSU_CMD_APRI = "Apri"

    Public Const ICI_CMD_ESPLORA_DATI_CF = "EsploraDati_CF"
    Public Const ICI_CMD_ESPLORA_DATI_DENOMINAZIONE = "EsploraDati_DEN"
    Public Const ICI_CMD_APRI = "Apri"

    Public Const DOCFA_CMD_ESPLORA_DATI_CF = "EsploraDati_CF"
    Public Const DOCFA_CMD_ESPLORA_DATI_DENOMINAZIONE = "EsploraDati_DEN"
    Public Const DOCFA_CMD_ESPLORA_DATI_IDIMMOBB = "EsploraDati_IMM"
    Public Const DOCFA_CMD_APRI = "Apri"

    Public Const DDR_CMD_ESPLORA_DATI_CF = "EsploraDati_CF"
    Public Const DDR_CMD_ESPLORA_DATI_DENOMINAZIONE = "EsploraDati_DEN"
    Public Const DDR_CMD_APRI = "Apri"

    Public Const RUOLO_CMD_ESPLORA_DATI_CF = "EsploraDati_CF"
    Public Const RUOLO_CMD_ESPLORA_DATI_DENOMINAZIONE = "EsploraDati_DEN"
    Public Const RUOLO_CMD_APRI = "Apri"

    Public Const CATASTO_CMD_ESPLORA_DATI_CF = "EsploraDati_CF"
    Public Const CATASTO_CMD_ESPLORA_DATI_DENOMINAZIONE = "EsploraDati_DEN"
    Public Const CATASTO_CMD_ESPLORA_DATI_IDIMMOBB = "EsploraDati_IMM"
    Public Const CATASTO_CMD_APRI = "Apri"

#End Region

#End Region

#Region " Helper "

    ''' <summary>
    ''' Looks up the cached path under LinkRegistryName first and searches the disk only when it is
    ''' empty. Any exception returns Nothing, including First failing because pro is not in
    ''' ProductList.
    ''' </summary>
    Public Shared Function GetProductLink(pro As ProductInfo.ProductType) As String
        Try
            Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(License.CurrentProductInfo.PathConfig)
            Dim LinkProdotto = reg?.GetValue(ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro).LinkRegistryName)
            ' GetValue returns Object, so this comparison with "" is late-bound.
            If (LinkProdotto Is Nothing) OrElse (LinkProdotto = "") Then
                'Trovo il percorso del prodotto e lo salvo
                LinkProdotto = Fn.FindFileMaxSize(ProductLinkRoot, ProductSettings.Current.GetProductInfo(pro).ProductEXE)
                ' Only a path that was found is cached, so a failed search is repeated on the next
                ' call.
                If (LinkProdotto IsNot Nothing) AndAlso (LinkProdotto <> "") Then
                    ProductLink.SaveProductLink(pro, LinkProdotto)
                End If
            End If

            Return LinkProdotto
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Goes from the assembly file to its folder and then to that folder's parent. For example,
    ''' C:\App\Bin\X.dll gives C:\App. On failure it returns Nothing, and FindFileMaxSize then
    ''' returns Nothing as well.
    ''' </summary>
    Private Shared ReadOnly Property ProductLinkRoot As String
        Get
            Try
                Return System.IO.Directory.GetParent(Reflection.Assembly.GetExecutingAssembly.Location).Parent.FullName
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' CreateSubKey opens the key or creates it. This method has no Try, so registry errors reach
    ''' the caller.
    ''' </summary>
    Public Shared Sub SaveProductLink(pro As ProductInfo.ProductType, path As String)
        Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        reg.SetValue(ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro).LinkRegistryName, path)
    End Sub

    ''' <summary>
    ''' Compares only the file name of each process's main module with ProductEXE, exactly and
    ''' case-sensitively. Processes whose MainModule cannot be read count as non-matching.
    ''' </summary>
    Public Shared Function IsExecuted(pro As ProductInfo.ProductType) As Boolean
        Return System.Diagnostics.Process.GetProcesses().FirstOrDefault(Function(x)
                                                                             Try
                                                                                 Return System.IO.Path.GetFileName(x.MainModule.FileName) = ProductSettings.Current.ProductList.First(Function(y) y.ProductID = pro).ProductEXE
                                                                             Catch ex As Exception
                                                                                 Return False
                                                                             End Try
                                                                         End Function) IsNot Nothing
    End Function

#End Region

#Region " Actions "

    ''' <summary>
    ''' Throws when no path can be resolved or the executable no longer exists. Otherwise it writes
    ''' the command line and then launches the product if needed.
    ''' </summary>
    Public Shared Sub SendAction(pro As ProductInfo.ProductType, azioneInviare As Azione, user As String, password As String)
        Dim LinkProdotto As String = GetProductLink(pro)
        Dim ProductInfo = ProductSettings.Current.GetProductInfo(pro)
        If (LinkProdotto Is Nothing) OrElse (LinkProdotto.Trim = "") Then
            Throw New Exception("Impossibile inviare un azione: configurare il collegamento con il prodotto " & ProductInfo.Name)
        End If
        If Not System.IO.File.Exists(LinkProdotto) Then
            Throw New Exception("Impossibile inviare un azione: non è stato trovato l'eseguibile del prodotto " & ProductInfo.Name)
        End If

        ' The file goes beside the target executable, which is where the product's GetAction looks
        ' for it.
        Dim pathFile As String = System.IO.Directory.GetParent(LinkProdotto).FullName & "\" & ProductLink.FILE_COMANDI
        Dim comando As String = ""
        'Creo la prima riga
        comando = azioneInviare.Comando
        For a = 0 To azioneInviare.Parametri.Count - 1
            comando &= CAR_SEPARATORE & azioneInviare.Parametri.Item(a).Replace(CAR_SEPARATORE, CAR_ESCAPESEPARATORE)
        Next
        'Trovo le linee presenti precedentemente
        Dim CorpoPrecedente As String = ""
        If System.IO.File.Exists(pathFile) Then
            CorpoPrecedente = System.IO.File.ReadAllText(pathFile)
        End If

        ' The newest command is prepended above the older lines, so GetAction, which reads only
        ' the first line, sees the latest one.
        System.IO.File.WriteAllText(pathFile, comando & vbCrLf & CorpoPrecedente)
        'Apro il prodotto se non è già aperto
        OpenIfClosed(pro, user, password)
    End Sub

    ''' <summary>
    ''' Sets azioneLetta to Nothing when the file is missing, the first line is blank or equals the
    ''' read marker, or any error occurs. For example, "Apri,x\o\y,z" gives Comando "Apri" and
    ''' Parametri {"x,y","z"}.
    ''' </summary>
    Public Shared Sub GetAction(ByRef azioneLetta As Azione)
        azioneLetta = Nothing
        Try
            ' Uses this assembly's own folder, which matches SendAction's target when this
            ' assembly is the product executable.
            Dim pathFile As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) & "\" & ProductLink.FILE_COMANDI
            If Not System.IO.File.Exists(pathFile) Then Exit Sub
            Dim sr As New System.IO.StreamReader(pathFile)
            Dim line As String = sr.ReadLine()
            ' The reader is closed before parsing, so the file is no longer held open.
            sr.Close()
            ' ReadLine returns Nothing for an empty file; in VB, comparing a string with Nothing
            ' also matches "".
            If line = Nothing Then Exit Sub
            If line.Trim = "" Then Exit Sub

            If (line.Trim = CAR_AZIONE_LETTA) Then Exit Sub

            Dim comandi() = line.Split(CAR_SEPARATORE)
            azioneLetta = New Azione
            azioneLetta.Comando = comandi(0)
            If comandi.Length > 1 Then
                For a = 1 To comandi.Length - 1
                    azioneLetta.Parametri.Add(comandi(a).Replace(CAR_ESCAPESEPARATORE, CAR_SEPARATORE))
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prepends the marker without removing the consumed line, so the file keeps growing with each
    ''' command sent and read. It creates the file if it does not exist.
    ''' </summary>
    Public Shared Sub SetActionAsRead()
        Dim pathFile As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) & "\" & ProductLink.FILE_COMANDI
        Dim CorpoPrecedente As String = ""
        If System.IO.File.Exists(pathFile) Then
            CorpoPrecedente = System.IO.File.ReadAllText(pathFile)
        End If
        System.IO.File.WriteAllText(pathFile, CAR_AZIONE_LETTA & vbCrLf & CorpoPrecedente)
    End Sub

    ''' <summary>
    ''' Only the argument's prefix is upper-cased, so parName must be given in upper case. For
    ''' example, "/u_admin" with parName "/U_" returns "admin". The first matching argument wins,
    ''' and the result is Nothing when none matches.
    ''' </summary>
    Public Shared Function GetParams(parName As Object) As String
        Dim args() As String = Environment.GetCommandLineArgs
        For Each itm In args
            If itm.Length >= 3 AndAlso itm.Substring(0, 3).ToUpper = parName Then
                Return itm.Substring(3)
            End If
        Next
        Return Nothing
    End Function

    Public Shared Sub OpenIfClosed(pro As ProductInfo.ProductType, username As String, password As String)

        Dim pInfo = ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro)

        Dim commandLine As String = ""
        ' Credentials and the municipality license go on the command line only in these two
        ' configurations, in the form "/U_user /P_pass /L_name". The license part is added only
        ' when ElencoLicenzeComune is non-empty.
        If ProductConfiguration.Current.AccertaTu Or ProductConfiguration.Current.GEDATEnterpise Then
            commandLine = ProductLink.CMD_COMANDO_USERNAME & username & " " & ProductLink.CMD_COMANDO_PASSWORD & password
            If ProductConfiguration.Current.ElencoLicenzeComune.Count > 0 Then
                commandLine &= " " & ProductLink.CMD_COMANDO_LICENZA & ProductConfiguration.Current.LicenzaUtilizzata.NomeComune
            End If
        End If

        ' This check matches when the full module path contains ProductEXE, which is looser than
        ' the exact file-name match in IsExecuted.
        For Each rp In System.Diagnostics.Process.GetProcesses()

            Try
                If rp.MainModule.FileName.Contains(ProductSettings.Current.GetProductInfo(pro).ProductEXE) Then
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

        Next

        System.Diagnostics.Process.Start(ProductLink.GetProductLink(pro), commandLine)
    End Sub

#End Region

End Class
