' List model for a school's dashboard actions, holding direct-debit details for an optional
' contact and three child lists of diary, SLA and activity-group rows. The constructor creates
' each list empty, so callers can append rows straight away on a new instance.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectSchoolDashboardActions Model
''' </summary>
Public Class Contact_SelectSchoolDashboardActionsModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.new()
        ContactID = Nothing
        DDAmount = 0
        DDSortCode = ""
        DDAccountNo = ""
        DDAccountName = ""
        ' DDStartDate is a nullable Integer, not a Date, and Nothing here means no start value.
        DDStartDate = Nothing
        ' The lists start empty rather than Nothing, so enumeration and Add work on a freshly
        ' constructed model.
        Contact_SelectSchoolDashboardActions_DiaryIDModelList = New List(Of Contact_SelectSchoolDashboardActions_DiaryIDModel)
        Contact_SelectSchoolDashboardActions_SLAModelList = New List(Of Contact_SelectSchoolDashboardActions_SLAModel)
        Contact_SelectSchoolDashboardActions_ActivityGroupDscModelList = New List(Of Contact_SelectSchoolDashboardActions_ActivityGroupDscModel)
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property ContactID() As Guid?
    <DataMember()> _
    Public Property DDAmount() As Integer
    <DataMember()> _
    Public Property DDSortCode() As String
    <DataMember()> _
    Public Property DDAccountNo() As String
    <DataMember()> _
    Public Property DDAccountName() As String
    <DataMember()> _
    Public Property DDStartDate() As Integer?

    ''' <summary>
    ''' Each child list holds rows of its matching model type, and the diary and SLA row types
    ''' inherit BaseModel rather than ListBaseModel.
    ''' </summary>
    <DataMember()> _
    Public Property Contact_SelectSchoolDashboardActions_DiaryIDModelList() As List(Of Contact_SelectSchoolDashboardActions_DiaryIDModel)
    <DataMember()> _
    Public Property Contact_SelectSchoolDashboardActions_SLAModelList() As List(Of Contact_SelectSchoolDashboardActions_SLAModel)
    <DataMember()> _
    Public Property Contact_SelectSchoolDashboardActions_ActivityGroupDscModelList() As List(Of Contact_SelectSchoolDashboardActions_ActivityGroupDscModel)

#End Region

End Class
