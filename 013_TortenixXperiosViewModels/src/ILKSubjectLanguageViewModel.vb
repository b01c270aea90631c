' View-model contract over a settable LKSubjectLanguageModel, pairing a subject Guid with a
' language Guid and a subject description.
Imports Tortenix.Xperios.Models
Public Interface ILKSubjectLanguageViewModel
    Inherits ILKBaseViewModel


    Property LKSubjectLanguageModel As LKSubjectLanguageModel

    ReadOnly Property Subject As Guid
    ReadOnly Property Language As Guid
    ReadOnly Property SubjectDsc As String

End Interface
