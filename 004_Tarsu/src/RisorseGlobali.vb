''' <summary>
''' Holds product-wide constants: product id, support contacts and the release numbers. BUILD is the
''' value AggiornamentiVersione stamps into DatabaseInfo. It also keeps the login form in a shared
''' property.
''' </summary>
Public Class RisorseGlobali

    Public Const ID_PRODOTTO As String = "5"
    Public Const TELEFONO_ASSISTENZA As String = "0123456789"
    Public Const NOME_ASSISTENZA As String = "SUPPORTO"
    Public Const MAIL_ASSISTENZA As String = "segreteria@supporto.example"
    Public Const URL_SUGGERIMENTI As String = "http://supporto.example/suggerimenti"

    Public Const RELEASE As Integer = 3
    Public Const VERSIONE As Integer = 4
    Public Const BUILD As Integer = 16

    Public Shared Property frmLogIn As Form

End Class
