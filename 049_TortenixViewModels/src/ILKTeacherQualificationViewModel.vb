' Read-only view that pairs a teacher ID with one qualification description; assigning the model
' is the only way to change it through this interface.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKTeacherQualificationViewModel "

Public Interface ILKTeacherQualificationViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKTeacherQualificationModel As LKTeacherQualificationModel

    Overloads ReadOnly Property TeacherID As System.Guid
    Overloads ReadOnly Property QualificationDsc As String

#End Region


End Interface

#End Region
