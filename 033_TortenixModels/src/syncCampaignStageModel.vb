' Carries the same fields as LKCampaignStageModel, each marked DataMember, without its ID or row
' interface.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncCampaignStageModel
    Inherits BaseModel

#Region " Model Structure "

    <DataMember()>
    Public Property CampaignStage As Guid

    <DataMember()>
    Public Property CampaignStageDsc As String

    <DataMember()>
    Public Property Campaign As Guid

    ''' <summary>
    ''' Not nullable, so an unset date stays DateTime.MinValue.
    ''' </summary>
    <DataMember()>
    Public Property CampaignStageDate As DateTime

    <DataMember()>
    Public Property Archive As Boolean

#End Region

End Class
