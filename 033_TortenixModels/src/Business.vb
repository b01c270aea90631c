' Defines data models for business types, campaigns and campaign stages. The business type and
' campaign records pass their own Guid key and description up through the base class's
' RecordUniqueID and RecordTypeDsc, and name their own table. A campaign owns its list of stages,
' and AddCampaignStage is the path that links a new stage to its campaign.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' A classification of the client business typically defined by the customer
''' </summary>
Public Class BusinessTypeModel
	Inherits RecordCardBaseModel

	<DataMember>
	Public Property BusinessType As Guid
	<DataMember>
	Public Property BusinessTypeDsc As String

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return BusinessTypeDsc
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblBusinessType"
		End Get
	End Property

	''' <summary>
	''' The record's identity is the BusinessType Guid, which the constructor fills with a new
	''' value.
	''' </summary>
	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return BusinessType
		End Get
	End Property

	Public Sub New()
		BusinessType = Guid.NewGuid
		BusinessTypeDsc = ""
		Archive = False
	End Sub

End Class

''' <summary>
''' A campaign is a collection of "sale stages", the sale process. Each lead will have a
''' current campaign value which is its current stage in the campaign
''' </summary>
Public Class CampaignModel
	Inherits RecordCardBaseModel

	<DataMember>
	Public Property Campaign As Guid
	<DataMember>
	Public Property CampaignDsc As String
	<DataMember>
	Public Property CampaignStageModels As List(Of CampaignStageModel)

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return CampaignDsc
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblCampaign"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return Campaign
		End Get
	End Property

	Public Sub New()
		Campaign = Guid.NewGuid
		CampaignDsc = ""
		Archive = False
		' The list starts empty here, so AddCampaignStage can add to it without a null check.
		CampaignStageModels = New List(Of CampaignStageModel)
	End Sub

	''' <summary>
	''' Copies this campaign's key into the new stage, adds the stage to the list and returns it so
	''' the caller can fill in its description and date.
	''' </summary>
	Public Function AddCampaignStage() As CampaignStageModel
		Dim newRecord As New CampaignStageModel
		newRecord.Campaign = Campaign
		CampaignStageModels.Add(newRecord)
		Return newRecord
	End Function

End Class

Public Class CampaignStageModel
	Inherits ListBaseModel

	<DataMember>
	Public Property CampaignStage As Guid
	<DataMember>
	Public Property CampaignStageDsc As String
	<DataMember>
	Public Property Campaign As Guid
	<DataMember>
	Public Property CampaignStageDate As DateTime
	<DataMember>
	Public Shadows Property Archive As Boolean

	Public Sub New()
		CampaignStage = Guid.NewGuid
		CampaignStageDsc = ""
		' Stays Guid.Empty until the stage is linked, which AddCampaignStage does.
		Campaign = Guid.Empty
		CampaignStageDate = DateTime.Now
		Archive = False
	End Sub

End Class
