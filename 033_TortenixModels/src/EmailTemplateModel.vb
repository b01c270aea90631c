' Represents an email template record card with an HTML body and a plain-text body. Each body is
' paired with modified, read and reading flags. Two enums name the body formats and the template
' kinds. Their later members are aliases sharing an earlier member's value, so converting a value
' back to its name may return either spelling. The constructor clears Archive, and the base
' overrides report the description, the table name, and the template key as the record ID.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization


Public Class EmailTemplateModel

	Inherits Tortenix.Xperios.Core.RecordCardBaseModel


	'*****************************************************************************
	'
	' Public Enums
	'
	'*****************************************************************************

	Public Enum EmailTemplateFormatEnum
		''' <summary>
		''' Implicit values: EmailTemplateHTML is 0 and EmailTemplatePlain is 1.
		''' </summary>
		EmailTemplateHTML
		EmailTemplatePlain
		' The V5 view models' spellings.
		HTML = EmailTemplateHTML
		Plain = EmailTemplatePlain
		PlainText = EmailTemplatePlain
	End Enum

	Public Enum EmailTemplateTypeEnum
		''' <summary>
		''' Values are implicit from 0 in declaration order. Inserting or reordering a member
		''' renumbers every later member and the aliases tied to it.
		''' </summary>
		EmailTemplateAccountVerification
		EmailTemplateApplicationAccepted
		EmailTemplateApplicationForApprovalSuccess
		EmailTemplateApplicationRejected
		EmailTemplateApplicationSuccess
		EmailTemplateCardExpired
		EmailTemplateFailedPayment
		EmailTemplateInvoicePaymentProcessed
		EmailTemplateLiveTeacher
		EmailTemplateLiveTeacherNewAccount
		EmailTemplateNewAccount
		EmailTemplatePaymentAndScheduleSuccess
		EmailTemplatePaymentSuccess
		EmailTemplateRefundSuccess
		EmailTemplateScheduledPayment
		EmailTemplateScheduledPaymentAmended
		EmailTemplateScheduledPaymentProcessed
		EmailTemplateStudyAccepted
		EmailTemplateStudyOffer
		EmailTemplateWaitingList
		EmailTemplateWaitingListInvitation
		EmailTemplateWelcomeMessage
		EmailTemplateWithdrawalProcessed
		EmailTemplateFailedPaymentScheduleCancelled
		EmailTemplateWaitingListForGroup
		EmailTemplateUserInvite
		EmailTemplateContactInvite
		' The V5 view models' spellings: a refund issued, a payment schedule amended or held
		' (Suspension), a study offer, a user's or a contact's invitation to sign in, a waiting
		' list invitation and a processed withdrawal.
		DLRefundSuccess = EmailTemplateRefundSuccess
		ScheduledPaymentAmended = EmailTemplateScheduledPaymentAmended
		''' <summary>
		''' Suspension and ScheduledPaymentAmended share one value, so a held schedule and an
		''' amended schedule resolve to the same template kind.
		''' </summary>
		Suspension = EmailTemplateScheduledPaymentAmended
		StudyOffer = EmailTemplateStudyOffer
		UserInvitation = EmailTemplateUserInvite
		ZendevioInvite = EmailTemplateContactInvite
		WaitingListInvitation = EmailTemplateWaitingListInvitation
		Withdrawal = EmailTemplateWithdrawalProcessed
	End Enum


	'*****************************************************************************
	'
	' Data Members
	'
	'*****************************************************************************

	<DataMember()>
	Public Property EmailTemplate As Guid = Guid.NewGuid
	<DataMember()>
	Public Property EmailTemplateDsc As String = ""
	''' <summary>
	''' Shares its name with an EmailTemplateFormatEnum member; the enum value is reached through
	''' the enum's name.
	''' </summary>
	<DataMember()>
	Public Property EmailTemplateHTML As String = ""
	''' <summary>
	''' These flags start false and are not changed in this class; they are serialized alongside the
	''' body they describe.
	''' </summary>
	<DataMember()>
	Public Property EmailTemplateHTML_Modified As Boolean = False
	<DataMember()>
	Public Property EmailTemplateHTML_Read As Boolean = False
	<DataMember()>
	Public Property EmailTemplateHTML_Reading As Boolean = False
	<DataMember()>
	Public Property EmailTemplatePlain As String = ""
	<DataMember()>
	Public Property EmailTemplatePlain_Modified As Boolean = False
	<DataMember()>
	Public Property EmailTemplatePlain_Read As Boolean = False
	<DataMember()>
	Public Property EmailTemplatePlain_Reading As Boolean = False

	Public Sub New()
		Archive = False
	End Sub


	'*****************************************************************************
	'
	' Public Functions
	'
	'*****************************************************************************

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return EmailTemplateDsc
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblEmailTemplate"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return EmailTemplate
		End Get
	End Property

End Class
