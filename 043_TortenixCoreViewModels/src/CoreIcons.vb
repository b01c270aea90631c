''' <summary>
''' Declares no members of its own; everything comes from IconProviderBase, with CoreIcons itself as
''' the type argument.
''' </summary>
Public Class CoreIcons
  Inherits IconProviderBase(Of CoreIcons)
End Class
