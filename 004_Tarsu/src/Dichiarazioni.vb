' Holds two shared OrmDb connections for the Access dialect: DB for this product's own database
' and DBDocfa for the LeggiDocfa product's database. Each must be set up by its own initialisation
' method before queries run on it.
Imports LicenseManager

Imports Orm.Data

Public Class Dichiarazioni

    ''' <summary>
    ''' Shared by the whole program; AggiornamentiVersione runs all its queries through it.
    ''' </summary>
    Public Shared DB As New OrmDb
    Public Shared DBDocfa As New OrmDb

    Public Shared Sub InizializzaConnessioneDatabase()

        DB.TipoDialettoSQL = OrmDb.SqlDialetto.Access
        DB.NomeDataBase = ProductConfiguration.Current.NomeDatabase
        ' The password comes from the current license's product info, while the database name
        ' comes from the product configuration.
        DB.Password = License.CurrentProductInfo.DatabasePassword

    End Sub

    Public Shared Sub InizializzaConnessioneDatabaseProdotti()

        DBDocfa.TipoDialettoSQL = OrmDb.SqlDialetto.Access
        ' Opens the LeggiDocfa product's database with that product's own password.
        DBDocfa.NomeDataBase = ProductConnection.GetProductConnection(ProductInfo.ProductType.LeggiDocfa)
        DBDocfa.Password = ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiDocfa).DatabasePassword

    End Sub


End Class
