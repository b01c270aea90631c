' Carries paging state for a combined search over groups and users, and exposes a proxy that steps
' through it. GetNext and GetPrev differ only in passing a direction of 1 or -1 to Execute.
' Execute returns a new ServerObjectReplyContext typed on the same context.
Imports Zendevio.Models
Imports Tortenix.Core

Public Class GlobalSearchProxy
    Private Property ClientSecret As String
    Public Property GlobalSearchModelList As List(Of GlobalSearchModel)

    Public Sub New(ClientSecret As String)
        Me.ClientSecret = ClientSecret
    End Sub

    Public Function GetNext(GlobalSearchContext As GlobalSearchContext) As ServerObjectReplyContext(Of GlobalSearchContext)
        Return Me.Execute(GlobalSearchContext, 1)
    End Function

    Public Function GetPrev(GlobalSearchContext As GlobalSearchContext) As ServerObjectReplyContext(Of GlobalSearchContext)
        Return Me.Execute(GlobalSearchContext, -1)
    End Function

    Public Function Execute(GlobalSearchContext As GlobalSearchContext, Direction As Integer) As ServerObjectReplyContext(Of GlobalSearchContext)

        Return New ServerObjectReplyContext(Of GlobalSearchContext)
    End Function

End Class

''' <summary>
''' Holds the search request together with its cursor. The filter and caller identity come in
''' through the constructor. GroupOffset, NextUserLink and the three end flags start at 0, Nothing
''' and False, and are left for later steps to advance.
''' </summary>
Public Class GlobalSearchContext

    Public Property FilterValue As String
    Public Property FilterMatch As ZendevioEnums.FilterMatchEnum = ZendevioEnums.FilterMatchEnum.Contains
    Public Property ZendevioContactRead As ZendevioEnums.ZendevioContactReadEnum
    Public Property LoggedInZendevioID As Guid
    Public Property GroupTake As Integer
    Public Property GroupOffset As Integer
    Public Property UserTake As Integer
    Public Property NextUserLink As String
    Public Property EOF As Boolean = False
    Public Property EndOfGroups As Boolean = False
    Public Property EndOfUsers As Boolean = False


    ''' <summary>
    ''' Page sizes default to 10 groups and 25 users. FilterMatch falls back to Contains both here
    ''' and in the property initialiser, so omitting it gives the same result either way.
    ''' </summary>
    Public Sub New(LoggedInZendevioID As Guid,
                   FilterValue As String,
                   Optional ZendevioContactRead As ZendevioEnums.ZendevioContactReadEnum = 7,
                   Optional FilterMatch As ZendevioEnums.FilterMatchEnum = ZendevioEnums.FilterMatchEnum.Contains,
                   Optional GroupTake As Integer = 10,
                   Optional UserTake As Integer = 25)

        Me.LoggedInZendevioID = LoggedInZendevioID
        Me.FilterValue = FilterValue
        Me.FilterMatch = FilterMatch
        Me.ZendevioContactRead = ZendevioContactRead
        Me.GroupTake = GroupTake
        Me.UserTake = UserTake
    End Sub

End Class
