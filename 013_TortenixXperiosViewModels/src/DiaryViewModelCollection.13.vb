Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)


#Region " Constructors "

#End Region 'Constructors

#Region " Sub-Class Access Methods "



    ''' <summary>
    ''' Get Items From Sub Class Queries
    ''' </summary>
    Public Overloads Async Function GetItemsByContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKeyAsync(ContactCategory As Integer, CreditProcessed As DateTime?, Owner As Guid, ActivityPlanYear As Guid?, SessionNo As Integer, StartDateTime As DateTime?, RegisterKey As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        'Query the server
        Dim oListReply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKeyAsync(ContactCategory, CreditProcessed, Owner, ActivityPlanYear, SessionNo, StartDateTime, RegisterKey)
        'Apply the ListReply to the list
        Await Me.LoadListAsync(oListReply, ClearList)
        'Load Lookups if not ChildList
        If Not Me.IsDependancyViewModel Then
            'Do Not Block!
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        'Return listReply
        Return oListReply
    End Function


    ''' <summary>
    ''' Get Items From Sub Class Queries
    ''' </summary>
    Public Overloads Async Function GetItemsByActivityPlanYearOwnerAsync(ActivityPlanYear As Guid?, Owner As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        'Query the server
        Dim oListReply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByActivityPlanYearOwnerAsync(ActivityPlanYear, Owner)
        'Apply the ListReply to the list
        Await Me.LoadListAsync(oListReply, ClearList)
        'Load Lookups if not ChildList
        If Not Me.IsDependancyViewModel Then
            'Do Not Block!
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        'Return listReply
        Return oListReply
    End Function


    ''' <summary>
    ''' Get Items From Sub Class Queries
    ''' </summary>
    Public Overloads Async Function GetItemsByActivityPlanYearSessionNoAsync(ActivityPlanYear As Guid?, SessionNo As Integer, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        'Query the server
        Dim oListReply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByActivityPlanYearSessionNoAsync(ActivityPlanYear, SessionNo)
        'Apply the ListReply to the list
        Await Me.LoadListAsync(oListReply, ClearList)
        'Load Lookups if not ChildList
        If Not Me.IsDependancyViewModel Then
            'Do Not Block!
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        'Return listReply
        Return oListReply
    End Function


    ''' <summary>
    ''' Get Items From Sub Class Queries
    ''' </summary>
    Public Overloads Async Function GetItemsByContactCategoryActivityPlanYearAsync(ContactCategory As Integer, ActivityPlanYear As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        'Query the server
        Dim oListReply = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByContactCategoryActivityPlanYearAsync(ContactCategory, ActivityPlanYear)
        'Apply the ListReply to the list
        Await Me.LoadListAsync(oListReply, ClearList)
        'Load Lookups if not ChildList
        If Not Me.IsDependancyViewModel Then
            'Do Not Block!
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        'Return listReply
        Return oListReply
    End Function


#End Region

#Region " Shared Access Methods "



#End Region 'Shared Access Methods

End Class
