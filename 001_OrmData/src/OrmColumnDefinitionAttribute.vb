''' <summary>
''' Attribute allowed only on properties that records a column name, a column type and whether the
''' column is a primary key.
''' </summary>
<AttributeUsage(AttributeTargets.Property)> _
Public Class OrmColumnDefinitionAttribute
    Inherits Attribute

    Public Property Name As String

    Public Property ColumnType As Type

    Public Property PrimaryKey As Boolean

    ''' <summary>
    ''' PrimaryKey defaults to False, so ordinary columns need only a name and type.
    ''' </summary>
    Sub New(Name As String, ColumnType As Type, Optional PrimaryKey As Boolean = False)
        Me.Name = Name
        Me.ColumnType = ColumnType
        Me.PrimaryKey = PrimaryKey
    End Sub

End Class
