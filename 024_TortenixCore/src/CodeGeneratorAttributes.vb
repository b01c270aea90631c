''' <summary>
''' Markers the view model code generator reads from the properties it writes (where a column is
''' created, its position and width, its editor and its data type). They carry values only.
''' </summary>
Public Enum CreateIn
  EditGrid
End Enum

Public Enum EditorEnums
  NoEditor
  TextBoxEditor
  ComboBoxEditor
End Enum

Public Enum PropertyType
  [String]
  [Decimal]
  [Guid]
End Enum

<AttributeUsage(AttributeTargets.Property)>
Public Class ColumnInfo
  Inherits Attribute

  Public ReadOnly Property CreateIn As CreateIn
  Public ReadOnly Property Position As Integer
  Public ReadOnly Property Width As Integer
  Public ReadOnly Property Visible As Boolean
  Public ReadOnly Property Editor As EditorEnums

  Sub New(ByVal CreateIn As CreateIn, ByVal Position As Integer, ByVal Width As Integer, ByVal Visible As Boolean, ByVal Editor As EditorEnums)
    Me.CreateIn = CreateIn
    Me.Position = Position
    Me.Width = Width
    Me.Visible = Visible
    Me.Editor = Editor
  End Sub

End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class CreateProperty
  Inherits Attribute

  Public ReadOnly Property PropertyType As PropertyType
  Public ReadOnly Property Editor As EditorEnums

  Sub New(ByVal PropertyType As PropertyType, ByVal Editor As EditorEnums)
    Me.PropertyType = PropertyType
    Me.Editor = Editor
  End Sub

End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class NotMapped
  Inherits Attribute
End Class
