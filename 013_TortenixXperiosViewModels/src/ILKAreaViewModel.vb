''' <summary>
''' Lookup row carrying only the AreaDsc string beside its model.
''' </summary>
Public Interface ILKAreaViewModel
    Inherits ILKBaseViewModel
    Property LKAreaModel As Models.LKAreaModel
    ReadOnly Property AreaDsc() As String
End Interface
