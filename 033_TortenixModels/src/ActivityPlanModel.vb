Imports System.Runtime.Serialization

''' <summary>
''' An activity plan (tblActivityPlan) as the V5 ActivityPlan proxy reads it and
''' ActivityPlanViewModel edits it: the fields of syncActivityPlanModel, with its plan years as
''' dependants.
''' </summary>
Public Class ActivityPlanModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Starts as an empty list so AddActivityPlanYear can add without a null check.
        ActivityPlanYearModels = New List(Of ActivityPlanYearModel)
    End Sub

#Region "Model Properties"

    <DataMember>
    Public Property ActivityPlan As Guid = Guid.NewGuid

    <DataMember>
    Public Property ActivityPlanDsc As String = ""

    ''' <summary>
    ''' One of ActivityRateModel.ActivityPlanTypeEnum's letters; plans made from a booking start
    ''' as "L".
    ''' </summary>
    <DataMember>
    Public Property ActivityPlanType As String = ""

    <DataMember>
    Public Property ServiceType As Guid? = Nothing

    <DataMember>
    Public Property Debtor As Guid? = Nothing

    <DataMember>
    Public Property VenueID As Guid? = Nothing

    <DataMember>
    Public Property StartDate As Date = Date.Today

    <DataMember>
    Public Property EndDate As Date? = Nothing

    <DataMember>
    Public Property Activity As Guid? = Nothing

    <DataMember>
    Public Property PupilID As Guid? = Nothing

    <DataMember>
    Public Property GroupID As Guid? = Nothing

    <DataMember>
    Public Property ProgressPupils As Boolean = False

    <DataMember>
    Public Property LinkedToTerms As Boolean = False

    <DataMember>
    Public Property IgnoreBankHolidays As Boolean = False

    <DataMember>
    Public Property ActivityPlanYearModels As List(Of ActivityPlanYearModel)

#End Region

    ''' <summary>
    ''' Adds a plan year keyed to this plan and returns it.
    ''' </summary>
    Public Function AddActivityPlanYear() As ActivityPlanYearModel
        Dim oAPY As New ActivityPlanYearModel With {.ActivityPlan = ActivityPlan}
        ActivityPlanYearModels.Add(oAPY)
        Return oAPY
    End Function

End Class
