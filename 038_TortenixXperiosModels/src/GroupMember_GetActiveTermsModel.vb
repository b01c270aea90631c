' Extends ListBaseModel with a group member's identifier and optional progression, date and
' active-term values, each marked DataMember.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class GroupMember_GetActiveTermsModel
	Inherits ListBaseModel

#Region "Properties"

	<DataMember>
	Public Property GroupMemberID As Guid = Guid.NewGuid

	<DataMember>
	Public Property ProgressedFrom As Guid? = Nothing

	<DataMember>
	Public Property EarliestDate As Date? = Nothing

	<DataMember>
	Public Property StartDate As Date? = Nothing

	<DataMember>
	Public Property ActiveTerms As Integer? = Nothing

#End Region

End Class
