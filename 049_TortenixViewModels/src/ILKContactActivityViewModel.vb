' Declares a view model for a contact activity: subject, user, plain and HTML content, copy
' addresses, substitution tags, sender, provider message ID and an optional campaign stage.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKContactActivityViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactActivityModel As LKContactActivityModel

  ReadOnly Property Subject As String
  ReadOnly Property UserID As Guid
  ReadOnly Property DateStamp As Date
  ReadOnly Property ScheduledTime As Date?
  ''' <summary>
  ''' ScheduledTime and Completed are nullable, so an activity may be unscheduled or not yet
  ''' completed. RetryNo is a Byte, from 0 to 255.
  ''' </summary>
  ReadOnly Property Completed As Date?
  ReadOnly Property ContactActivityType As Byte
  ReadOnly Property CCMail As String
  ReadOnly Property BCCMail As String
  ReadOnly Property PlainContent As String
  ReadOnly Property HTMLContent As String
  ReadOnly Property SubstitutionTags As String
  ReadOnly Property FromAddress As String
  ReadOnly Property ProviderMessageID As String
  ReadOnly Property RetryNo As Byte
  ReadOnly Property CampaignStage As Guid?

#End Region

End Interface
