' Carries one debtor contact row: the contact Guid, the title and name parts, email and mobile,
' the sender and reply email addresses, and a business name.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class Debtor_SelectForZendevioInviteModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property ContactID() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property Title() As String

	<Runtime.Serialization.DataMember()>
	Public Property FirstName() As String

	<Runtime.Serialization.DataMember()>
	Public Property LastName() As String

	<Runtime.Serialization.DataMember()>
	Public Property Email() As String

	<Runtime.Serialization.DataMember()>
	Public Property Mobile1() As String

	<Runtime.Serialization.DataMember()>
	Public Property FromEmail() As String

	<Runtime.Serialization.DataMember()>
	Public Property ReplyEmail() As String

	<Runtime.Serialization.DataMember()>
	Public Property BusinessName() As String

#End Region

#Region "Constructor"

	Public Sub New()

		' Only ContactID gets a real value on construction, a fresh Guid for each instance.
		_ContactID = Guid.NewGuid
		' Every string field, including the sender and reply addresses, starts empty rather than
		' Nothing.
		_Title = ""
		_FirstName = ""
		_LastName = ""
		_Email = ""
		_Mobile1 = ""
		_FromEmail = ""
		_ReplyEmail = ""
		_BusinessName = ""

	End Sub

#End Region


End Class
