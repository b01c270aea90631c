' View-model contract over a settable LKTeacherActivityTypeModel, exposing a description and an
' Integer category.
Imports Tortenix.Xperios.Models
Public Interface ILKTeacherActivityTypeViewModel
    Inherits ILKBaseViewModel


    Property LKTeacherActivityTypeModel As LKTeacherActivityTypeModel

    ReadOnly Property TeacherActivityTypeDsc As String
    ReadOnly Property TeacherActivityCategory As Integer

End Interface
