''' <summary>
''' Declares the class with an empty body that defines no members or behavior.
''' </summary>
Public Class BackupForm

End Class
