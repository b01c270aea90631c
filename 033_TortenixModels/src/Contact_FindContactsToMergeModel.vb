' Carries one contact Guid as a list row from a search for contacts to merge.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class Contact_FindContactsToMergeModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property ContactID() As Guid

#End Region

#Region "Constructor"

	Public Sub New()

		' Each new row gets a fresh Guid until the caller sets it.
		_ContactID = Guid.NewGuid

	End Sub

#End Region


End Class
