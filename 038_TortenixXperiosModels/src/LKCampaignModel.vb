' Holds one campaign row as a data-contract model whose ID, required by ILKRowBaseModel, is read
' straight from the Campaign Guid, so setting Campaign is the only way to change ID.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class LKCampaignModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Properties "

    <DataMember()> Public Property Campaign() As Guid

    <DataMember()> Public Property CampaignDsc As String

    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <remarks>
    ''' Takes the Value of the Campaign
    ''' </remarks>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.Campaign
        End Get
    End Property

#End Region

End Class
