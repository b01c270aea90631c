' Marks on view model properties, beside VSEditor: each names the key (the field's property name) under
' which the property's label, visibility or user label is looked up.

<AttributeUsage(AttributeTargets.Property)>
Public Class IsLabel : Inherits System.Attribute
  Public PropertyName As String

  Public Sub New(LabelPropertyName As String)
    PropertyName = LabelPropertyName
  End Sub
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class CheckVisibility : Inherits System.Attribute
  Public PropertyName As String

  Public Sub New(VisibilityPropertyName As String)
    PropertyName = VisibilityPropertyName
  End Sub
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class UserVisibleInfo : Inherits System.Attribute
  Public PropertyName As String

  Public Sub New(InfoPropertyName As String)
    PropertyName = InfoPropertyName
  End Sub
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class UserLabelDsc : Inherits System.Attribute
  Public PropertyName As String

  Public Sub New(LabelPropertyName As String)
    PropertyName = LabelPropertyName
  End Sub
End Class
