' Activity group lookup: backing model, description, a teacher activity type Guid with its
' description and category number, and an optional faculty Guid.
Imports Tortenix.Xperios.Models

Public Interface ILKActivityGroupViewModel
    Inherits ILKBaseViewModel

    Property LKActivityGroupModel As LKActivityGroupModel
    ReadOnly Property ActivityGroupDsc As String
    ReadOnly Property TeacherActivityType As Guid
    ReadOnly Property Faculty As Guid?
    ReadOnly Property TeacherActivityTypeDsc As String
    ReadOnly Property TeacherActivityCategory As Integer

End Interface
