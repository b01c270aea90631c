' Holds one term of an academic year, linked to its year by the AcademicYear Guid. It carries the
' term's date range, up to three optional break ranges, default session settings and four optional
' invoicing open dates. ID returns the AcademicYearTerm key, so setting that key also changes the
' row's identity.
Imports System.Runtime.Serialization

Public Class LKAcademicYearTermModel
	Inherits Core.BaseModel
	Implements Core.ILKRowBaseModel

	<DataMember>
	Public Property AcademicYearTerm As Guid
	<DataMember>
	Public Property AcademicYearTermDsc As String
	<DataMember>
	Public Property AcademicYear As Guid
	<DataMember>
	Public Property TermNo As Byte
	<DataMember>
	Public Property FromDate As Date
	<DataMember>
	Public Property ToDate As Date
	''' <summary>
	''' BreakFromDate, BreakFromDate1 and BreakFromDate2 each pair with the BreakToDate of the same
	''' suffix, and Nothing leaves that break unset.
	''' </summary>
	<DataMember>
	Public Property BreakFromDate As Date?
	<DataMember>
	Public Property BreakToDate As Date?
	<DataMember>
	Public Property DefaultFirstSession As Date
	<DataMember>
	Public Property DefaultSessions As Byte

	<DataMember>
	Public Property BreakFromDate1 As Date?
	<DataMember>
	Public Property BreakToDate1 As Date?
	<DataMember>
	Public Property BreakFromDate2 As Date?
	<DataMember>
	Public Property BreakToDate2 As Date?

	<DataMember>
	Public Property OpenOrganisationInvoicing As Date?
	<DataMember>
	Public Property OpenIndividualInvoicing As Date?
	<DataMember>
	Public Property OpenOrganisationApplicationInvoicing As Date?
	<DataMember>
	Public Property OpenIndividualApplicationInvoicing As Date?

	Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
		Get
			Return AcademicYearTerm
		End Get
	End Property

End Class
