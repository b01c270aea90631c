' Read-only view of one teacher's FTE figure at a given date, held as a Single; the model is the
' only member that can be set through it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKTeacherFTEViewModel "

Public Interface ILKTeacherFTEViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKTeacherFTEModel As LKTeacherFTEModel

    Overloads ReadOnly Property TeacherID As System.Guid
    Overloads ReadOnly Property FTEDate As Date
    Overloads ReadOnly Property FTE As Single

#End Region


End Interface

#End Region
