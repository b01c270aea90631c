' Holds one campaign stage: its description, a stage date and a Campaign Guid, exposed as a
' generic lookup row through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKCampaignStageModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Model Structure "

    Public Property CampaignStage As Guid
    Public Property CampaignStageDsc As String
    ''' <summary>
    ''' Campaign is not this row's key; ID returns CampaignStage instead.
    ''' </summary>
    Public Property Campaign As Guid
    Public Property CampaignStageDate As DateTime
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

#Region " Methods "

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.CampaignStage
        End Get
    End Property

#End Region

End Class
