''' <summary>
''' Lookup row pairing one activity rate with one language key, plus an ActivityRateDsc string for
''' that pairing.
''' </summary>
Public Interface ILKActivityRateLanguageViewModel
    Inherits ILKBaseViewModel
    Property LKActivityRateLanguageModel() As Models.LKActivityRateLanguageModel
    ReadOnly Property ActivityRate As Guid
    ReadOnly Property Language As Guid
    ReadOnly Property ActivityRateDsc As String
End Interface
