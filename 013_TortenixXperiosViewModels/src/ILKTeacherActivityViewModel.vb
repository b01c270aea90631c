' View-model contract over a settable LKTeacherActivityModel, linking a teacher to an activity
' with an optional ToAssessment Guid.
Imports Tortenix.Xperios.Models
Public Interface ILKTeacherActivityViewModel
    Inherits ILKBaseViewModel


    Property LKTeacherActivityModel As LKTeacherActivityModel

    ReadOnly Property TeacherID As Guid
    ReadOnly Property Activity As Guid
    ReadOnly Property ToAssessment As Guid?

End Interface
