' Read-only view of an academic-year term lookup over its model, adding term dates, nullable break
' dates, session defaults and a reporting flag to the base lookup members.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Interface ILKAcademicYearTermViewModel
	Inherits ILKBaseViewModel

	Property LKAcademicYearTermModel As LKAcademicYearTermModel

	ReadOnly Property AcademicYearTermDsc As String
	ReadOnly Property AcademicYear As Guid
	ReadOnly Property TermNo As Byte
	ReadOnly Property FromDate As Date
	ReadOnly Property ToDate As Date
	ReadOnly Property BreakFromDate As Date?
	ReadOnly Property BreakToDate As Date?
	ReadOnly Property DefaultFirstSession As Date
	ReadOnly Property DefaultSessions As Byte
	ReadOnly Property OpenReporting As Boolean

End Interface
