''' <summary>
''' Lookup row carrying only the BursaryDsc string beside its model.
''' </summary>
Public Interface ILKBursaryViewModel
    Inherits ILKBaseViewModel
    Property LKBursaryModel() As Models.LKBursaryModel
    ReadOnly Property BursaryDsc() As String
End Interface
