''' <summary>
''' Maps a class to its table; an empty Name means the class name.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Public Class OrmTableDefinitionAttribute
    Inherits Attribute

    Sub New(name As String)
        Me.Name = name
    End Sub

    Public Property Name As String
End Class

''' <summary>
''' Maps a property to its column; an empty Name means the property name and a missing ColumnType
''' the property type.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class OrmColumnDefinitionAttribute
    Inherits Attribute

    Sub New()
    End Sub

    Sub New(name As String)
        Me.Name = name
    End Sub

    ''' <param name="identity">Written by the models (always False); OrmTable assigns keys itself.</param>
    Sub New(name As String, columnType As Type, identity As Boolean)
        Me.Name = name
        Me.ColumnType = columnType
    End Sub

    Public Property Name As String
    Public Property ColumnType As Type
    Public Property PrimaryKey As Boolean
End Class

''' <summary>
''' Relates a list property to the rows of another table: LocalKey is this table's column,
''' ForeignKey the related table's.
''' </summary>
<AttributeUsage(AttributeTargets.Property, AllowMultiple:=True)>
Public Class OrmForeignKeyAttribute
    Inherits Attribute

    Sub New(localKey As String, foreignKey As String)
        Me.LocalKey = localKey
        Me.ForeignKey = foreignKey
    End Sub

    Public Property LocalKey As String
    Public Property ForeignKey As String
End Class
