' Carries one detailed customer association row: the association and customer Guids, the customer
' number and prefix, and the contact name.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class CustomerAssociation_SelectDetailedAssociationsModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property CustomerAssociation() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property CustomerID() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property CustomerNo() As Integer

	<Runtime.Serialization.DataMember()>
	Public Property CustomerPrefix() As String

	<Runtime.Serialization.DataMember()>
	Public Property ContactName() As String

#End Region

#Region "Constructor"

	Public Sub New()

		_CustomerAssociation = Guid.NewGuid
		_CustomerID = Guid.Empty
		_CustomerNo = 0
		' CustomerPrefix starts as Nothing while ContactName starts empty, so code that uses the
		' prefix must allow for Nothing.
		_CustomerPrefix = Nothing
		_ContactName = ""

	End Sub

#End Region


End Class
