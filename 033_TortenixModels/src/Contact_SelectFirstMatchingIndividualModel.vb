' Carries an optional Guid of an existing contact.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class Contact_SelectFirstMatchingIndividualModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property ExistingContact() As Guid?

#End Region

#Region "Constructor"

	Public Sub New()

		' It starts as Nothing, so HasValue is False until a value is set.
		_ExistingContact = Nothing

	End Sub

#End Region


End Class
