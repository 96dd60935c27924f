Imports LicenseManager

''' <summary>
''' Avvio del programma: prima il controllo della licenza, poi la configurazione, le connessioni e la login.
''' </summary>
Public Module Avvio

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        If Not License.Validate(RisorseGlobali.ID_PRODOTTO) Then Exit Sub

        AvviaProgramma()
    End Sub

    ''' <summary>
    ''' Da chiamare solo dopo License.Validate: configura il prodotto, apre le connessioni e mostra la login,
    ''' che resta la finestra dell'applicazione.
    ''' </summary>
    Public Sub AvviaProgramma()
        If Not ProductConfiguration.Check() Then Exit Sub

        Dichiarazioni.InizializzaConnessioneDatabase()
        Dichiarazioni.InizializzaConnessioneDatabaseProdotti()

        RisorseGlobali.frmLogIn = New frmLogin
        Application.Run(RisorseGlobali.frmLogIn)
    End Sub

End Module
