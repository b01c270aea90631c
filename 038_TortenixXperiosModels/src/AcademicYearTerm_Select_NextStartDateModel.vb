' Holds one start date, defaulting to when the instance is created.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class AcademicYearTerm_Select_NextStartDateModel
	Inherits ListBaseModel

	<DataMember>
	Public Property StartDate As Date = Date.Now

End Class
