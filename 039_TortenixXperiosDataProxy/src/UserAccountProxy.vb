' Fetches and saves user account models through the inherited proxy helpers. Each public method
' turns its arguments into a query string or model payload and passes it, with a route, to a
' base-class call. The constructors only set the inherited flags and key that those calls use.
' After a successful save, the update methods mark the sent models as having accepted their
' changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class UserAccountProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.new()

    End Sub

    ''' <summary>
    ''' The defaults differ by overload: with an API key the unauthorised service is on unless
    ''' switched off, while the overload taking only the master flag leaves it off.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    Public Async Function GetUserAccountModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of UserAccountModel))

        ' With the defaults, interpolation gives IncludeArchive=False&Offset=0&Take=10000.
        Dim args As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of UserAccountModel)("UserAccount/GetUserAccountModelList", args).ConfigureAwait(False)
    End Function

    Public Async Function GetUserAccountModelAsync(ByVal UserAccount As Guid) As Task(Of ServerModelReplyContext(Of UserAccountModel))
        ' Build URL query string.
        Dim args As String = $"UserAccount={UserAccount}"
        ' The route here is "UserAccount" with no action segment, unlike the list calls.
        Return Await GetModelAsync(Of UserAccountModel)("UserAccount", args).ConfigureAwait(False)
    End Function

    Public Async Function GetUserAccountModelListByUserIDAsync(ByVal UserID As Guid) As Task(Of ServerModelListReplyContext(Of UserAccountModel))
        ' Build URL query string.
        Dim args As String = $"UserID={UserID}"
        Return Await GetModelListAsync(Of UserAccountModel)("UserAccount/GetUserAccountModelListByUserID", args).ConfigureAwait(False)
    End Function

    Public Async Function UpdateUserAccountModelAsync(UserAccountModel As UserAccountModel) As Task(Of ServerReplyContext)
        Dim res As ServerReplyContext = Await UpdateModelAsync("UserAccount", UserAccountModel).ConfigureAwait(False)
        If res.Success Then
            ' Changes are accepted only when the server reports success, so a failed save leaves
            ' the model's pending state as it was.
            UserAccountModel.AcceptAllChanges()
        End If
        Return res
    End Function

    Public Async Function UpdateUserAccountModelListAsync(UserAccountModels As List(Of UserAccountModel)) As Task(Of ServerReplyContext)

        ' The list must not be Nothing, because Count is read before any check.
        If UserAccountModels.Count > 0 Then
            ' only update added/modified or DELETED models.
            Dim filteredList = UserAccountModels.Where(Function(m) m.IsAddedOrModified() = True Or m.IsDeleted() = True).ToList

            Dim res As ServerReplyContext = Await UpdateModelListAsync("UserAccount", filteredList).ConfigureAwait(False)

            If res.Success Then
                ' allowing the models to accept all changes centrally within each proxy prevents errors when hooking into the return response at a higher level.
                For Each Item In filteredList
                    Item.AcceptAllChanges()
                Next
            End If
            Return res
        Else
            ' no records to save - return success
            Return New ServerReplyContext
        End If

    End Function
End Class
