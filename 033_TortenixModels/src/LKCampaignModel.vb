' Holds one campaign's description and archive flag, exposed as a generic lookup row through
' ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKCampaignModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Model Structure "

    Public Property Campaign As Guid
    Public Property CampaignDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

#Region " Methods "

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID is read-only and mirrors Campaign.
            Return Me.Campaign
        End Get
    End Property

#End Region

End Class
