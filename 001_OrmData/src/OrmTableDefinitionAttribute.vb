''' <summary>
''' At most one per class, since AllowMultiple defaults to False.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Public Class OrmTableDefinitionAttribute
    Inherits Attribute

    Public Property Name As String

    Sub New(Name As String)
        ' Me. is required because the parameter hides the same-named property.
        Me.Name = Name
    End Sub

End Class
