' Carries one organisation row from a find: its contact Guid, name, first address line, town and
' post code.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class Contact_FindOrganisationsModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property ContactID() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property ContactName() As String

	<Runtime.Serialization.DataMember()>
	Public Property AddressLine1() As String

	<Runtime.Serialization.DataMember()>
	Public Property Town() As String

	<Runtime.Serialization.DataMember()>
	Public Property PostCode() As String

#End Region

#Region "Constructor"

	Public Sub New()

		' Every string starts empty rather than Nothing, so a freshly built row holds no null
		' strings.
		_ContactID = Guid.NewGuid
		_ContactName = ""
		_AddressLine1 = ""
		_Town = ""
		_PostCode = ""

	End Sub

#End Region


End Class
