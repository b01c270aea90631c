''' <summary>
''' Declares an empty class with no members and no base type.
''' </summary>
Public Class LAHistory_SelectBySLAControllerModel

End Class ' LAHistory_SelectBySLAControllerModel
