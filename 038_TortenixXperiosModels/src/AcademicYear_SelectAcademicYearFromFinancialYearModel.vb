' Carries a single academic year key, given a fresh Guid per instance.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class AcademicYear_SelectAcademicYearFromFinancialYearModel
	Inherits ListBaseModel

	<DataMember>
	Public Property AcademicYear As Guid = Guid.NewGuid()

End Class
