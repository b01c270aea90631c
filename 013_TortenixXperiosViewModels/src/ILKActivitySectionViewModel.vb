''' <summary>
''' Lookup row holding ActivitySectionDsc and a narrative string, both read-only.
''' </summary>
Public Interface ILKActivitySectionViewModel
    Inherits ILKBaseViewModel
    Property LKActivitySectionModel() As Models.LKActivitySectionModel
    ReadOnly Property ActivitySectionDsc As String
    ReadOnly Property ActivitySectionNarrative As String
End Interface
