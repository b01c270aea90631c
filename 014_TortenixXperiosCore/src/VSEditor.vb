''' <summary>
''' Marks a property with its backing table and column names; the constructor also sets the public
''' fields MaxLength to 0 and ExtendedData to True.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class VSEditor : Inherits System.Attribute
  Public ColumnName As String
  Public TableName As String
  Public MaxLength As Integer
  Public ExtendedData As Boolean

  Public Sub New(PropertyTableName As String, PropertyColumnName As String)
    ColumnName = PropertyColumnName
    TableName = PropertyTableName

    MaxLength = 0
    ExtendedData = True
  End Sub
End Class
