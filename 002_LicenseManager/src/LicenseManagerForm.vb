''' <summary>
''' Declares the class, and this declaration adds no members, fields or handlers.
''' </summary>
Public Class LicenseManagerForm

End Class
