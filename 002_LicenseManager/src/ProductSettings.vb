''' <summary>
''' A lazily created singleton holding support contact details and the ProductInfo list. It is
''' deserialized with XmlSerializer from Config\ProductSettings.xml in the entry assembly's folder.
''' Current calls Init on first access, and each later Init call reloads the file from disk.
''' </summary>
Public NotInheritable Class ProductSettings

    Private Const FILE_CONFIG As String = "Config\ProductSettings.xml"

#Region " Singleton pattern "

    Private Sub New()
    End Sub
    Private Shared istanza As ProductSettings

    Public Shared ReadOnly Property Current() As ProductSettings
        Get
            If istanza Is Nothing Then
                Init()
            End If
            Return istanza
        End Get
    End Property

    ''' <summary>
    ''' The empty instance is created first because ReadSerialization needs istanza.GetType to build
    ''' the serializer. If reading throws, istanza stays that empty instance, so later calls to
    ''' Current return an empty ProductList.
    ''' </summary>
    Public Shared Sub Init()
        istanza = New ProductSettings
        ReadSerialization()
    End Sub

#End Region

#Region " Serialization "

    ''' <summary>
    ''' StreamWriter overwrites the whole configuration file with the current singleton.
    ''' </summary>
    Private Shared Sub WriteSerialization()
        ' Salvo il file di configurazione
        Dim outFile = New System.IO.StreamWriter(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\" & FILE_CONFIG)
        Dim x = New System.Xml.Serialization.XmlSerializer(istanza.GetType)
        x.Serialize(outFile, istanza)
        outFile.Close()
    End Sub

    Private Shared Sub ReadSerialization()
        ' Leggo il file di configurazione
        Dim inputfile = New System.IO.StreamReader(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\" & FILE_CONFIG)
        Try
            Dim xIn = New System.Xml.Serialization.XmlSerializer(istanza.GetType)
            istanza = xIn.Deserialize(inputfile)
        Finally
            inputfile.Close()
        End Try
    End Sub

#End Region

#Region " Proprieta generali "

    ''' <summary>
    ''' Telefono punto assistenza
    ''' </summary>
    Public Property AssistenzaTelefono() As String

    ''' <summary>
    ''' Nome assistenza
    ''' </summary>
    Public Property AssistenzaNome() As String

    ''' <summary>
    ''' Mail punto assistenza
    ''' </summary>
    Public Property AssistenzaMail() As String

#End Region

#Region " Prodotti "

    Public Property ProductList() As New List(Of ProductInfo)

    ''' <summary>
    ''' First throws InvalidOperationException when no entry has this productID.
    ''' </summary>
    Public Function GetProductInfo(productID As ProductInfo.ProductType) As ProductInfo
        Return Me.ProductList.First(Function(x) x.ProductID = productID)
    End Function

#End Region

End Class
