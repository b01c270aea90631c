''' <summary>
''' A list of objects that a model hands out (e.g. its modified child records to be saved).
''' </summary>
Public Class ObjectCollection(Of T)
    Inherits System.Collections.ObjectModel.Collection(Of T)
End Class
