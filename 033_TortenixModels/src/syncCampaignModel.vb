' Carries a campaign's Guid, description and archive flag, each marked DataMember, like
' LKCampaignModel without its ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncCampaignModel
    Inherits BaseModel

#Region " Model Structure "

    <DataMember()>
    Public Property Campaign As Guid

    <DataMember()>
    Public Property CampaignDsc As String

    <DataMember()>
    Public Property Archive As Boolean

#End Region

End Class
