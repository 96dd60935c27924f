Imports System.Xml.Serialization

''' <summary>
''' Classe che contiene informazioni specifiche di un prodotto. Informazioni che non dipendono dalla licenza
''' Caricamento dell'elenco avviene tramite XML
''' </summary>
''' <remarks></remarks>
Public Class ProductInfo
    ''' <summary>
    ''' Identificativo del prodotto
    ''' </summary>
    ''' <remarks>Lo identificativo deve essere univoco e definito in una enumerazione (se è in collegamento)</remarks>
    Public Property ProductID() As Integer
        Get
            ' Must match one of the ProductType values, because connection lookups find the
            ' product with ProductID = ProductType.
            Return _ProductID
        End Get
        Set(ByVal value As Integer)
            _ProductID = value
        End Set
    End Property
    Private _ProductID As Integer

    ''' <summary>
    ''' Nome del prodotto
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Private _Name As String

    ''' <summary>
    ''' Chiave di registro della configurazione del prodotto
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PathConfig() As String
        Get
            Return _PathConfig
        End Get
        Set(ByVal value As String)
            _PathConfig = value
        End Set
    End Property
    ''' <summary>
    ''' Subkey under HKEY_CURRENT_USER that holds all values read and written by
    ''' ProductConfiguration and ProductConnection.
    ''' </summary>
    Private _PathConfig As String

    ''' <summary>
    ''' Registro di configurazione del path, dove salvare il percorso di collegamento
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LinkRegistryName() As String
        Get
            Return _LinkRegistryName
        End Get
        Set(ByVal value As String)
            _LinkRegistryName = value
        End Set
    End Property
    Private _LinkRegistryName As String

    ''' <summary>
    ''' Path dell'eseguibile
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ProductEXE() As String
        Get
            Return _ProductEXE
        End Get
        Set(ByVal value As String)
            _ProductEXE = value
        End Set
    End Property
    Private _ProductEXE As String

    ''' <summary>
    ''' Nome del database principale
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ProductDB() As String
        Get
            Return _ProductDB
        End Get
        Set(ByVal value As String)
            _ProductDB = value
        End Set
    End Property
    ''' <summary>
    ''' When no connection path is stored, this file name is searched for under the folder two
    ''' levels above the main database.
    ''' </summary>
    Private _ProductDB As String

    ''' <summary>
    ''' Parametro usato per salvare il percorso di connessione all'interno dell'HKCU
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ConnectionRegistryName() As String
        Get
            Return _ConnectionRegistryName
        End Get
        Set(ByVal value As String)
            _ConnectionRegistryName = value
        End Set
    End Property
    ''' <summary>
    ''' Used as the start of the registry value name. The index of the shared licence in use is
    ''' appended, for example the name followed by "2" for Indice 2.
    ''' </summary>
    Private _ConnectionRegistryName As String

    Public Property DatabasePassword() As String
        Get
            Return _DatabasePassword
        End Get
        Set(ByVal value As String)
            _DatabasePassword = value
        End Set
    End Property
    Private _DatabasePassword As String

    ''' <summary>
    ''' Nome delle immagine del prodotto
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ImagePath() As String
        Get
            Return _ImagePath
        End Get
        Set(ByVal value As String)
            _ImagePath = value
        End Set
    End Property
    Private _ImagePath As String

    ''' <summary>
    ''' Lista degli identificativi dei prodotti collegati
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ConnectedProducts() As System.Collections.Generic.List(Of Integer)
        Get
            Return _ConnectedProducts
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of Integer))
            _ConnectedProducts = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list. The setter accepts any list, including Nothing.
    ''' </summary>
    Private _ConnectedProducts As New List(Of Integer)

    Public Property LinkedProducts() As System.Collections.Generic.List(Of Integer)
        Get
            Return _LinkedProducts
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of Integer))
            _LinkedProducts = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list. The setter accepts any list, including Nothing.
    ''' </summary>
    Private _LinkedProducts As New List(Of Integer)

    ''' <summary>
    ''' Elenco dei file da archiviare all'interno dello ZIP durante il backup
    ''' Sono configurate con percorso relativo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BackupFiles() As String
        Get
            Return _BackupFiles
        End Get
        Set(ByVal value As String)
            _BackupFiles = value
        End Set
    End Property
    ''' <summary>
    ''' One string, not a list. The paths it holds are relative.
    ''' </summary>
    Private _BackupFiles As String

    Public Property AppDataDBPath() As String
        Get
            Return _AppDataDBPath
        End Get
        Set(ByVal value As String)
            _AppDataDBPath = value
        End Set
    End Property
    Private _AppDataDBPath As String

    ''' <summary>
    ''' The values are not contiguous: there is no 1 and no 10. Connection lookups compare them with
    ''' ProductID, so stored IDs must use these numbers.
    ''' </summary>
    Enum ProductType
        Gedat = 2
        LeggiDatiICI = 3
        LeggiRedditi = 4
        LeggiTarsu = 5
        LeggiDocfa = 6
        LeggiRuolo = 7
        LeggiCatasto = 8
        FacilityTares = 9
        LeggiDatiTares = 11
    End Enum
End Class
