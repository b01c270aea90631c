' Academic year lookup contract over its model, exposing description, year number, first session
' date, session count and maximum sessions beside the ILKBaseViewModel members.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Interface ILKAcademicYearViewModel
	Inherits ILKBaseViewModel

	Property LKAcademicYearModel As LKAcademicYearModel

	ReadOnly Property AcademicYearDsc As String
	ReadOnly Property AcademicYearNo As Integer
	ReadOnly Property DefaultFirstSession As Date
	ReadOnly Property DefaultSessions As Byte
	ReadOnly Property DefaultMaxSessions As Integer

End Interface
