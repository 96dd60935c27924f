''' <summary>
''' Attribute for properties only, storing a local key name and a foreign key name as strings.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class OrmForeignKeyAttribute
    Inherits Attribute

    Public Property LocalKey As String
    Public Property ForeignKey As String

    Public Sub New(ByVal LocalKey As String, ByVal ForeignKey As String)

        ' Me. distinguishes each property from its same-named constructor parameter.
        Me.LocalKey = LocalKey
        Me.ForeignKey = ForeignKey

    End Sub

End Class
