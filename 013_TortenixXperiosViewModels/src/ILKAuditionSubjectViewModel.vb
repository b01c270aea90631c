''' <summary>
''' Join row pairing one audition with one subject key.
''' </summary>
Public Interface ILKAuditionSubjectViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionSubjectModel() As Models.LKAuditionSubjectModel
    ReadOnly Property Audition As Guid
    ReadOnly Property Subject As Guid
End Interface
