' Carries one contact Guid per list row for a matching organisation.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class Contact_SelectMatchingOrganisationModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property ContactID() As Guid

#End Region

#Region "Constructor"

	Public Sub New()

		' A new row gets a fresh Guid from Guid.NewGuid.
		_ContactID = Guid.NewGuid

	End Sub

#End Region


End Class
