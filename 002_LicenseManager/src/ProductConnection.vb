' Reads and stores, per product, the path to that product's connection file under the current
' product's HKEY_CURRENT_USER configuration key. The value name is the product's
' ConnectionRegistryName with the selected shared license's Indice appended, so each shared
' license keeps its own paths; reading and saving build the name the same way. When nothing is
' stored, GetProductConnection falls back to Fn.FindFileMaxSize, called with the folder two levels
' above NomeDatabase and the product's ProductDB, and saves the non-empty result.
Imports Microsoft.Win32

''' <summary>
''' Gestione dei percorsi di connessione dei prodotti, salvati nell'HKCU
''' </summary>
''' <remarks></remarks>
Public Class ProductConnection

    ''' <summary>
    ''' The result is Nothing on any failure, including a product absent from ProductList. A
    ''' missing registry key reads as nothing stored.
    ''' </summary>
    Public Shared Function GetProductConnection(ByVal pro As ProductInfo.ProductType) As String
        Try
            Dim rkHKCU As RegistryKey = Registry.CurrentUser.OpenSubKey(License.CurrentProductInfo.PathConfig)
            Dim valore As Object = rkHKCU?.GetValue(ProductSettings.Current.ProductList.First(Function(p As ProductInfo) p.ProductID = pro).ConnectionRegistryName & _
                                                   If(ProductConfiguration.Current.LicenzaUtilizzata IsNot Nothing, _
                                                       ProductConfiguration.Current.LicenzaUtilizzata.Indice.ToString(), ""))
            If valore Is Nothing OrElse valore = "" Then
                valore = Fn.FindFileMaxSize(ProductConectionRoot, ProductSettings.Current.GetProductInfo(pro).ProductDB)
                ' Saving the found path means later calls read it from the registry instead of
                ' calling the fallback again.
                If valore IsNot Nothing AndAlso valore <> "" Then
                    SaveProducConnection(pro, valore)
                End If
            End If
            Return valore
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Parent of the database's folder: for C:\Dati\Prodotto\archivio.mdb, GetParent gives
    ''' C:\Dati\Prodotto and Parent gives C:\Dati; any exception, e.g. from an empty NomeDatabase,
    ''' yields Nothing.
    ''' </summary>
    Private Shared ReadOnly Property ProductConectionRoot() As String
        Get
            Try
                Return IO.Directory.GetParent(ProductConfiguration.Current.NomeDatabase).Parent.FullName
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Shared Sub SaveProducConnection(ByVal pro As ProductInfo.ProductType, ByVal path As String)
        Dim rkHKCU As RegistryKey = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        ' The value name must be built exactly as in GetProductConnection, or saved paths would
        ' not be found when read back.
        rkHKCU.SetValue(ProductSettings.Current.ProductList.First(Function(p As ProductInfo) p.ProductID = pro).ConnectionRegistryName & _
                        If(ProductConfiguration.Current.LicenzaUtilizzata IsNot Nothing, _
                            ProductConfiguration.Current.LicenzaUtilizzata.Indice.ToString(), ""), path)
    End Sub

    Public Shared ReadOnly Property ProductConnectionIsValid(ByVal prod As ProductInfo.ProductType) As Boolean
        Get
            Try
                ' File.Exists returns False for Nothing, so any failure inside
                ' GetProductConnection reads as an invalid connection.
                Return IO.File.Exists(GetProductConnection(prod))
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

End Class
