' Loads license-dependent application settings from a key under HKEY_CURRENT_USER into one shared
' instance and exposes them as plain properties. Init rebuilds that instance from the registry,
' Current builds it lazily on first access, and Check makes sure a database path is set before
' calling Init. Shared licenses (LicenzaComune) are read as numbered registry values. Choosing one
' through UtilizzaLicenza or Utilizza stores it in LicenzaUtilizzata and replaces NomeDatabase
' with the value tied to its index, which ProductConnection also uses as a suffix for its own
' keys. Because Init replaces the instance, a license selection is lost whenever Init runs again.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' Configurazioni applicativo dipendenti dalla licenza
''' Lettura da HKCU
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class ProductConfiguration
    Public Const PATH_LOG = "LOG\"

    ''' <summary>
    ''' Istanza Singleton
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared istanza As ProductConfiguration

    Public Property AccertaTu() As Boolean
        Get
            Return _AccertaTu
        End Get
        Set(ByVal value As Boolean)
            _AccertaTu = value
        End Set
    End Property
    Private _AccertaTu As Boolean

    Public Property GEDATEnterpise() As Boolean
        Get
            Return _GEDATEnterpise
        End Get
        Set(ByVal value As Boolean)
            _GEDATEnterpise = value
        End Set
    End Property
    Private _GEDATEnterpise As Boolean

    ''' <summary>
    ''' Elenco delle licenze condivise utilizzabili
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ElencoLicenzeComune() As System.Collections.Generic.List(Of LicenzaComune)
        Get
            Return _ElencoLicenzeComune
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of LicenzaComune))
            _ElencoLicenzeComune = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list so Init can add shared licenses directly and UtilizzaLicenza sees
    ''' Count 0 when none are configured.
    ''' </summary>
    Private _ElencoLicenzeComune As New List(Of LicenzaComune)

    ''' <summary>
    ''' Licenza condivisa attualmente in uso
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LicenzaUtilizzata() As LicenzaComune
        Get
            Return _LicenzaUtilizzata
        End Get
        Set(ByVal value As LicenzaComune)
            _LicenzaUtilizzata = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until Utilizza runs; while it is Nothing, the registry lookups here and in
    ''' ProductConnection use value names with no index suffix.
    ''' </summary>
    Private _LicenzaUtilizzata As LicenzaComune

    ''' <summary>
    ''' Proprietà che identifica o meno se il prodotto può avere dei contenuti online
    ''' </summary>
    ''' <remarks></remarks>
    Public Property AbiltaContenutiOnline() As Boolean
        Get
            Return _AbiltaContenutiOnline
        End Get
        Set(ByVal value As Boolean)
            _AbiltaContenutiOnline = value
        End Set
    End Property
    Private _AbiltaContenutiOnline As Boolean

    Public Property NomeDatabase() As String
        Get
            Return _NomeDatabase
        End Get
        Set(ByVal value As String)
            _NomeDatabase = value
        End Set
    End Property
    ''' <summary>
    ''' Holds either the unindexed NomeDatabase registry value (set by Init) or the value for the
    ''' selected shared license (set by Utilizza); PathFile and ProductConnection derive folders
    ''' from it.
    ''' </summary>
    Private _NomeDatabase As String

    Public Property SQLServerHost() As String
        Get
            Return _SQLServerHost
        End Get
        Set(ByVal value As String)
            _SQLServerHost = value
        End Set
    End Property
    Private _SQLServerHost As String

    Public Property SQLServerDatabase() As String
        Get
            Return _SQLServerDatabase
        End Get
        Set(ByVal value As String)
            _SQLServerDatabase = value
        End Set
    End Property
    Private _SQLServerDatabase As String

    Public Property SQLServerUsername() As String
        Get
            Return _SQLServerUsername
        End Get
        Set(ByVal value As String)
            _SQLServerUsername = value
        End Set
    End Property
    Private _SQLServerUsername As String

    Public Property SQLServerPassword() As String
        Get
            Return _SQLServerPassword
        End Get
        Set(ByVal value As String)
            _SQLServerPassword = value
        End Set
    End Property
    Private _SQLServerPassword As String

    ''' <summary>
    ''' Configurazione per controllare se è abilitata la stampa massiva in PDF
    ''' </summary>
    ''' <remarks></remarks>
    Public Property EsportazioneMassivaPDFAbilitata() As Boolean
        Get
            Return _EsportazioneMassivaPDFAbilitata
        End Get
        Set(ByVal value As Boolean)
            _EsportazioneMassivaPDFAbilitata = value
        End Set
    End Property
    Private _EsportazioneMassivaPDFAbilitata As Boolean

    Public Property CatastoEnterprise() As Boolean
        Get
            Return _CatastoEnterprise
        End Get
        Set(ByVal value As Boolean)
            _CatastoEnterprise = value
        End Set
    End Property
    Private _CatastoEnterprise As Boolean

    Public ReadOnly Property PathFile() As String
        Get
            ' Directory part of the database path, e.g. a NomeDatabase of C:\Dati\archivio.mdb
            ' gives C:\Dati.
            Return IO.Path.GetDirectoryName(NomeDatabase)
        End Get
    End Property


    ''' <summary>
    ''' Registry value names under the product's PathConfig key; NomeDatabase and NomeComune are
    ''' also used with a 1-based license index appended, such as NomeComune2 and NomeDatabase2.
    ''' </summary>
    Public Const CONF_NAME_NOME_DATABASE As String = "NomeDatabase"
    Public Const CONF_NAME_NOME_ONLINE_CONTENT As String = "AbiltaContenutiOnline"
    Public Const CONF_NAME_ACCERTA_TU As String = "AccertaTU"
    Public Const CONF_NAME_GEDAT_ENTERPRISE As String = "GEDATEnterprise"
    ' Configurazioni delle licenze comuni
    Public Const CONF_NAME_NUM_LICENZE_COMUNI As String = "LicenzaComuni"
    Public Const CONF_NAME_NOME_COMUNE As String = "NomeComune"
    Public Const CONF_NAME_SQL_HOST As String = "SQLServerHost"
    Public Const CONF_NAME_SQL_DB_ As String = "SQLServerDatabase"
    Public Const CONF_NAME_SQL_USERNAME As String = "SQLServerUsername"
    Public Const CONF_NAME_SQL_PASSWORD As String = "SQLServerPassword"
    Public Const CONF_NAME_ESPORTAZIONEMASSIVAPDF As String = "StampaPDFMassiva"
    Public Const CONF_NAME_CATASTO_ENTERPRISE As String = "Enterprise"

    ''' <summary>
    ''' Costruttore privato del singleton
    ''' La configurazione si inizializza con "Init"
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creates a fresh instance on every call, then fills it from the product's configuration key;
    ''' each flag is on only when its value is the string 1, with defaults applied when the value is
    ''' missing or empty.
    ''' </summary>
    Public Shared Sub Init()
        ' Singleton
        istanza = New ProductConfiguration

        ' CreateSubKey opens the key, or creates it empty if absent, so later reads return Nothing
        ' for absent values instead of failing on a missing key.
        Dim rkHKCU As RegistryKey = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        istanza.NomeDatabase = rkHKCU.GetValue(CONF_NAME_NOME_DATABASE)

        ' Online content defaults to enabled when the value is missing or empty, unlike the PDF
        ' and enterprise flags below, which default to disabled.
        If rkHKCU.GetValue(CONF_NAME_NOME_ONLINE_CONTENT) Is Nothing OrElse rkHKCU.GetValue(CONF_NAME_NOME_ONLINE_CONTENT).ToString = "" Then
            istanza.AbiltaContenutiOnline = True
        Else
            ' Any non-empty value other than 1, such as 0, disables it.
            istanza.AbiltaContenutiOnline = rkHKCU.GetValue(CONF_NAME_NOME_ONLINE_CONTENT) = "1"
        End If

        If rkHKCU.GetValue(CONF_NAME_ESPORTAZIONEMASSIVAPDF) Is Nothing OrElse rkHKCU.GetValue(CONF_NAME_ESPORTAZIONEMASSIVAPDF).ToString = "" Then
            istanza.EsportazioneMassivaPDFAbilitata = False
        Else
            istanza.EsportazioneMassivaPDFAbilitata = rkHKCU.GetValue(CONF_NAME_ESPORTAZIONEMASSIVAPDF) = "1"
        End If

        If rkHKCU.GetValue(CONF_NAME_CATASTO_ENTERPRISE) Is Nothing OrElse rkHKCU.GetValue(CONF_NAME_CATASTO_ENTERPRISE).ToString = "" Then
            istanza.CatastoEnterprise = False
        Else
            istanza.CatastoEnterprise = rkHKCU.GetValue(CONF_NAME_CATASTO_ENTERPRISE) = "1"
        End If

        ' A missing value converts to Nothing, which VB compares equal to an empty string, so in
        ' that case no shared licenses are loaded.
        Dim numLic As String = rkHKCU.GetValue(CONF_NAME_NUM_LICENZE_COMUNI)
        If numLic <> "" Then
            ' The count is stored as a base-2 string: 11 parses to 3, so licenses are read from
            ' NomeComune1 to NomeComune3 and NomeDatabase1 to NomeDatabase3; 0 loads none, and a
            ' string that is not binary throws.
            For i As Integer = 1 To CInt(Convert.ToInt64(numLic, 2))
                Dim lc As New LicenzaComune
                lc.NomeComune = rkHKCU.GetValue(CONF_NAME_NOME_COMUNE & i.ToString)
                lc.NomeDataBase = rkHKCU.GetValue(CONF_NAME_NOME_DATABASE & i.ToString)
                ' Indice keeps the 1-based position so Utilizza and ProductConnection can rebuild
                ' the same suffixed value names.
                lc.Indice = i
                istanza.ElencoLicenzeComune.Add(lc)
            Next
        End If

        ' GEDATEnterprise takes precedence: AccertaTU is read only when GEDATEnterprise is not 1,
        ' so at most one of the two flags ends up True.
        If rkHKCU.GetValue(CONF_NAME_GEDAT_ENTERPRISE) IsNot Nothing AndAlso rkHKCU.GetValue(CONF_NAME_GEDAT_ENTERPRISE) = "1" Then
            istanza.GEDATEnterpise = True
        ElseIf rkHKCU.GetValue(CONF_NAME_ACCERTA_TU) IsNot Nothing AndAlso rkHKCU.GetValue(CONF_NAME_ACCERTA_TU) = "1" Then
            istanza.AccertaTu = True
        Else
            istanza.GEDATEnterpise = False
        End If

        ' SQL Server settings are read only for the enterprise editions; otherwise these
        ' properties stay Nothing.
        If istanza.GEDATEnterpise Or istanza.CatastoEnterprise Then
            istanza.SQLServerHost = rkHKCU.GetValue(CONF_NAME_SQL_HOST).ToString
            istanza.SQLServerDatabase = rkHKCU.GetValue(CONF_NAME_SQL_DB_).ToString
            istanza.SQLServerUsername = rkHKCU.GetValue(CONF_NAME_SQL_USERNAME).ToString
            istanza.SQLServerPassword = rkHKCU.GetValue(CONF_NAME_SQL_PASSWORD).ToString
        End If
    End Sub

    ''' <summary>
    ''' Proprietà che identifica la configurazione corrente
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Current() As ProductConfiguration
        Get
            ' Lazy initialization on first access; after that, Init runs again only when called
            ' explicitly, as Check does.
            If istanza Is Nothing Then
                Init()
            End If
            Return istanza
        End Get
    End Property

    ''' <summary>
    ''' Returns True once a database path is configured and Init has reloaded the settings; returns
    ''' False when the user declines to reconfigure or closes the configuration form without OK.
    ''' </summary>
    Public Shared Function Check() As Boolean
        Dim toConfigure As Boolean = False
        Dim rkHKCU As RegistryKey
        ' Opens the key without creating it, unlike Init.
        rkHKCU = Registry.CurrentUser.OpenSubKey(License.CurrentProductInfo.PathConfig)
        Dim o = rkHKCU.GetValue(CONF_NAME_NOME_DATABASE)
        ' A missing or blank path goes straight to the configuration form; a path whose file is
        ' missing asks the user first.
        If o Is Nothing OrElse o.ToString.Trim() = "" Then
            toConfigure = True
        ElseIf Not IO.File.Exists(o) Then
            If MessageBox.Show("Non è stato trovato il file del database utilizzato al programma, riverificare la configurazione?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Return False
            End If
            toConfigure = True
        End If
        If toConfigure Then
            Dim frmc As New frmConfigurazione
            If frmc.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return False
            End If
        End If

        ' Reloading here picks up whatever the configuration form saved and discards any earlier
        ' shared-license selection.
        ProductConfiguration.Init()
        Return True
    End Function


    ''' <summary>
    ''' Writes a string value straight to the registry without updating the loaded properties, so
    ''' the change is seen only after the next Init.
    ''' </summary>
    Public Sub SaveConfiguration(ByVal confName As String, ByVal confValue As String)
        Dim HKCU As RegistryKey
        HKCU = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        HKCU.SetValue(confName, confValue, RegistryValueKind.String)
    End Sub


    ''' <summary>
    ''' Utilizza la licenza con il nome del comune
    ''' </summary>
    ''' <param name="nomeComune"></param>
    ''' <remarks></remarks>
    Public Sub UtilizzaLicenza(ByVal nomeComune As String)
        ' Does nothing when no shared licenses are loaded; otherwise selects the one whose
        ' NomeComune matches exactly and falls back to the first in the list. It works on Current,
        ' not on the instance it is called on.
        If Current.ElencoLicenzeComune.Count > 0 Then
            ' Seleziona di default
            Dim lic = (From l As ProductConfiguration.LicenzaComune In Current.ElencoLicenzeComune _
                                       Where l.NomeComune = nomeComune Select l).FirstOrDefault()

            If lic Is Nothing Then
                lic = Current.ElencoLicenzeComune(0)
            End If

            lic.Utilizza()
        End If
    End Sub

    ''' <summary>
    ''' Classe generica che contiene le informazioni di una licenza
    ''' </summary>
    ''' <remarks></remarks>
    Public Class LicenzaComune

        Public Property NomeDataBase() As String
            Get
                Return _NomeDataBase
            End Get
            Set(ByVal value As String)
                _NomeDataBase = value
            End Set
        End Property
        Private _NomeDataBase As String

        Public Property NomeComune() As String
            Get
                Return _NomeComune
            End Get
            Set(ByVal value As String)
                _NomeComune = value
            End Set
        End Property
        Private _NomeComune As String

        Public Overrides Function ToString() As String
            ' Returns NomeComune so list controls and string conversions show the municipality
            ' name.
            Return NomeComune
        End Function

        Public Property Indice() As Integer
            Get
                Return _Indice
            End Get
            Set(ByVal value As Integer)
                _Indice = value
            End Set
        End Property
        Private _Indice As Integer

        ''' <summary>
        ''' Utilizza la licenza selezionata
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Utilizza()
            ' The selection is stored first because the lookup below builds its value name from
            ' LicenzaUtilizzata.Indice; for Indice 2 it reads NomeDatabase2.
            ProductConfiguration.Current.LicenzaUtilizzata = Me
            ' Legge dall'HKCU il database associato alla licenza
            Dim HKCU As RegistryKey
            HKCU = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)

            ' A missing indexed value leaves NomeDatabase as Nothing.
            ProductConfiguration.istanza.NomeDatabase = HKCU.GetValue(CONF_NAME_NOME_DATABASE & _
                                                                      If(ProductConfiguration.Current.LicenzaUtilizzata IsNot Nothing, _
                                                                          ProductConfiguration.Current.LicenzaUtilizzata.Indice.ToString(), ""))
        End Sub
    End Class

End Class
