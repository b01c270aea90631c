''' <summary>
''' VSEditor Controls look up values to use as parent navigation fields whilst record is being viewed/edited
''' </summary>
<AttributeUsage(System.AttributeTargets.Property)>
Public Class VSEditor
  Inherits Attribute

  Public ColumnName As String
  Public TableName As String
  Public MaxLength As Integer = 0
  Public ExtendedData As Boolean = True
  Sub New(ByVal PropertyTableName As String, ByVal PropertyColumnName As String)
    Me.ColumnName = PropertyColumnName
    Me.TableName = PropertyTableName
  End Sub

End Class
