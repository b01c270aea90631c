''' <summary>
''' Holds one contact activity, such as a message sent on behalf of a user, as a serializable model.
''' It keeps the subject, the plain and HTML content, copy addresses, template details, provider and
''' SMS results and the scheduling times. Several links and times are nullable so that they can be
''' absent. Its key is returned as ID through ILKRowBaseModel.
''' </summary>
Public Class LKContactActivityModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements Tortenix.Xperios.Core.ILKRowBaseModel

#Region "Properties"

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivity As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property Subject As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property UserID As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property DateStamp As System.DateTime

  ''' <summary>
  ''' ScheduledTime and Completed are both nullable, so either can be Nothing independently of the
  ''' required DateStamp.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property ScheduledTime As System.Nullable(Of System.DateTime)

  <System.Runtime.Serialization.DataMember()>
  Public Property Completed As System.Nullable(Of System.DateTime)

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivityType As System.Int32

  <System.Runtime.Serialization.DataMember()>
  Public Property CCMail As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property BCCMail As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property PlainContent As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property HTMLContent As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property EmailTemplateType As System.Int32

  ''' <summary>
  ''' These Guid links are nullable, so an activity can exist without a template, a secure sender or
  ''' a campaign stage.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property EmailTemplate As System.Nullable(Of System.Guid)

  <System.Runtime.Serialization.DataMember()>
  Public Property SecureMessageSenderID As System.Nullable(Of System.Guid)

  <System.Runtime.Serialization.DataMember()>
  Public Property SubstitutionTags As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property FromAddress As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property ProviderMessageID As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property CampaignStage As System.Nullable(Of System.Guid)

  ''' <summary>
  ''' Both counters are plain Integers, so an activity that never set them reports 0 rather than an
  ''' absent value.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property SMSSendResultCode As Integer

  <System.Runtime.Serialization.DataMember()>
  Public Property NoOfMessageCredits As Integer

  Public Property Archive As System.Boolean Implements Tortenix.Xperios.Core.ILKRowBaseModel.Archive

  ''' <summary>
  ''' ID mirrors ContactActivity, so a row's identity changes whenever that key is reassigned.
  ''' </summary>
  Public ReadOnly Property ID As System.Guid Implements Tortenix.Xperios.Core.ILKRowBaseModel.ID
    Get
      Return ContactActivity
    End Get
  End Property

#End Region

#Region "Constructor"

  Sub New()
    MyBase.New
  End Sub

#End Region

End Class
