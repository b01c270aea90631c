''' <summary>
''' A typed list of Parameter objects over CollectionBase; the indexer casts each stored item back
''' to Parameter.
''' </summary>
<Serializable()> Public Class ParameterCollection
    Inherits CollectionBase

    Public Sub New()

    End Sub

    Public Sub Add(ByVal Parameter As Parameter)
        MyBase.List.Add(Parameter)
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Parameter
        Get
            Return CType(MyBase.List(Index), Parameter)
        End Get
    End Property
End Class
