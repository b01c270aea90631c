' View-model contract over a settable LKSubjectModel. ResourceGroup is nullable and may be
' Nothing.
Imports Tortenix.Xperios.Models
Public Interface ILKSubjectViewModel
    Inherits ILKBaseViewModel


    Property LKSubjectModel As LKSubjectModel

    ReadOnly Property SubjectDsc As String
    ReadOnly Property ResourceGroup As Guid?

End Interface
