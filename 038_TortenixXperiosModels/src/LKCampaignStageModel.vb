' Holds one campaign stage row; ID mirrors CampaignStage, while the Campaign property stores a
' separate Guid that ties the stage to a campaign record.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class LKCampaignStageModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Properties "

    <DataMember()> Public Property CampaignStage() As Guid

    <DataMember()> Public Property CampaignStageDsc As String

    <DataMember()> Public Property Campaign() As Guid

    <DataMember()> Public Property CampaignStageDate As Date

    ''' <summary>
    ''' Archive has no DataMember attribute, so data-contract serialization does not carry it.
    ''' </summary>
    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <remarks>
    ''' Takes the Value of the CampaignStage
    ''' </remarks>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.CampaignStage
        End Get
    End Property

#End Region

End Class
