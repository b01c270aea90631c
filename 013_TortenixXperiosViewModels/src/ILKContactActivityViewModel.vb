' Gives a read-only view of one contact activity: its subject, sender and content in plain and
' HTML form, template and campaign references, and send results. The model property is the only
' member with a setter.
Imports Tortenix.Xperios.Models

Public Interface ILKContactActivityViewModel
	Inherits ILKBaseViewModel

	Overloads Property LKContactActivityModel As LKContactActivityModel


	ReadOnly Property Subject As String
	ReadOnly Property UserID As Guid
	ReadOnly Property DateStamp As Date
	''' <summary>
	''' Both schedule and completion times are nullable, so an activity can exist with neither set;
	''' callers must check HasValue before using either.
	''' </summary>
	ReadOnly Property ScheduledTime As Date?
	ReadOnly Property Completed As Date?
	ReadOnly Property ContactActivityType As Integer
	ReadOnly Property CCMail As String
	ReadOnly Property BCCMail As String
	ReadOnly Property PlainContent As String
	ReadOnly Property HTMLContent As String
	ReadOnly Property EmailTemplateType As Integer
	ReadOnly Property EmailTemplate As Guid?
	ReadOnly Property SecureMessageSenderID As Guid?
	ReadOnly Property SubstitutionTags As String
	ReadOnly Property FromAddress As String
	ReadOnly Property ProviderMessageID As String
	ReadOnly Property CampaignStage As Guid?
	''' <summary>
	''' The send result is a bare Integer, not an enum, so nothing here limits which codes can
	''' appear.
	''' </summary>
	ReadOnly Property SMSSendResultCode As Integer
	ReadOnly Property NoOfMessageCredits As Integer

End Interface
