' Carries one academic year term's dates and keys: the term range, an optional break range, its
' academic year, and optional dates for opening individual and organisation invoicing.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class AcademicYearTerm_Select_UpcomingDatesModel
	Inherits ListBaseModel

	<DataMember>
	Public Property AcademicYearTerm As Guid = Guid.NewGuid()
	<DataMember>
	Public Property AcademicYearTermDsc As String = ""
	<DataMember>
	Public Property TermNo As Byte = 0
	<DataMember>
	Public Property FromDate As Date = Date.Now
	<DataMember>
	Public Property ToDate As Date = Date.Now
	''' <summary>
	''' The break dates are nullable, and Nothing leaves the break unset.
	''' </summary>
	<DataMember>
	Public Property BreakFromDate As Date? = Nothing
	<DataMember>
	Public Property BreakToDate As Date? = Nothing
	<DataMember>
	Public Property AcademicYearNo As Int32 = 0
	<DataMember>
	Public Property AcademicYear As Guid = Guid.Empty
	<DataMember>
	Public Property OpenIndividualInvoicing As Date? = Nothing
	<DataMember>
	Public Property OpenOrganisationInvoicing As Date? = Nothing
End Class
