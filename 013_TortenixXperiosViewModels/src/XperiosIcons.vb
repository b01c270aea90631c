''' <summary>
''' Adds no members; everything comes from IconProviderBase, typed to this class.
''' </summary>
Public Class XperiosIcons
    Inherits IconProviderBase(Of XperiosIcons)


End Class
