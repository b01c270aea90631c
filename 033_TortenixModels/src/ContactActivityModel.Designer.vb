Imports Tortenix.Core
Imports System.Runtime.Serialization
Partial Public Class ContactActivityModel
    Inherits ListBaseModel
#Region "Properties"
    <DataMember>
    Public Property ContactActivity As Guid
    <DataMember>
    Public Property Subject As String
    <DataMember>
    Public Property UserID As Guid
    <DataMember>
    Public Property DateStamp As Date
    <DataMember>
    Public Property ScheduledTime As Date?
    <DataMember>
    Public Property Completed As Date?
    <DataMember>
    Public Property ContactActivityType As Byte
    <DataMember>
    Public Property CCMail As String
    <DataMember>
    Public Property CCMail_Modified As Boolean
    <DataMember>
    Public Property CCMail_Read As Boolean
    <DataMember>
    Public Property CCMail_Reading As Boolean
    <DataMember>
    Public Property BCCMail As String
    <DataMember>
    Public Property BCCMail_Modified As Boolean
    <DataMember>
    Public Property BCCMail_Read As Boolean
    <DataMember>
    Public Property BCCMail_Reading As Boolean
    <DataMember>
    Public Property PlainContent As String
    <DataMember>
    Public Property PlainContent_Modified As Boolean
    <DataMember>
    Public Property PlainContent_Read As Boolean
    <DataMember>
    Public Property PlainContent_Reading As Boolean
    <DataMember>
    Public Property HTMLContent As String
    <DataMember>
    Public Property HTMLContent_Modified As Boolean
    <DataMember>
    Public Property HTMLContent_Read As Boolean
    <DataMember>
    Public Property HTMLContent_Reading As Boolean
    <DataMember>
    Public Property SubstitutionTags As String
    <DataMember>
    Public Property SubstitutionTags_Modified As Boolean
    <DataMember>
    Public Property SubstitutionTags_Read As Boolean
    <DataMember>
    Public Property SubstitutionTags_Reading As Boolean
    <DataMember>
    Public Property FromAddress As String
    <DataMember>
    Public Property ProviderMessageID As String
    <DataMember>
    Public Property RetryNo As Byte
    <DataMember>
    Public Property CampaignStage As Guid?
    <DataMember>
    Public Property Archive As Boolean
#End Region

#Region "Constructor"
    Public Sub New()
        Me.ContactActivity = Guid.NewGuid
        Me.Subject = ""
        Me.UserID = Guid.Empty
        Me.DateStamp = Date.Now
        Me.ScheduledTime = Nothing
        Me.Completed = Nothing
        Me.ContactActivityType = 0
        Me.CCMail = ""
        Me.CCMail_Modified = False
        Me.CCMail_Read = False
        Me.CCMail_Reading = False
        Me.BCCMail = ""
        Me.BCCMail_Modified = False
        Me.BCCMail_Read = False
        Me.BCCMail_Reading = False
        Me.PlainContent = ""
        Me.PlainContent_Modified = False
        Me.PlainContent_Read = False
        Me.PlainContent_Reading = False
        Me.HTMLContent = ""
        Me.HTMLContent_Modified = False
        Me.HTMLContent_Read = False
        Me.HTMLContent_Reading = False
        Me.SubstitutionTags = ""
        Me.SubstitutionTags_Modified = False
        Me.SubstitutionTags_Read = False
        Me.SubstitutionTags_Reading = False
        Me.FromAddress = ""
        Me.ProviderMessageID = ""
        Me.RetryNo = 0
        Me.CampaignStage = Nothing
        Me.Archive = False
        Me.ContactActivityItemModels = New List(Of ContactActivityItemModel)
        Me.ContactActivityAttachmentModels = New List(Of ContactActivityAttachmentModel)
    End Sub
#End Region

    <DataMember>
    Public Property ContactActivityItemModels As List(Of ContactActivityItemModel)
    <DataMember>
    Public Property ContactActivityAttachmentModels As List(Of ContactActivityAttachmentModel)

End Class
