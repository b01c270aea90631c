Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

' Lines of another version moved out of HireViewModel.38.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    ''' <summary>
    ''' Assigns the resource.
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Async Function AssignResourceAsync(res As Models.ResourceSelectModel, MarkProvided As Boolean, ReturnDate As DateTime) As Task
        Try
            ' The assignment is linked to the hire through HireID, with no contact. Both dates
            ' use local time.
            Dim ResAssign As New Models.ResourceAssignmentModel With {.DateAssigned = DateTime.Now, .DateReturnDue = ReturnDate, .HireID = Me.HireID, .ContactID = Nothing, .ResourceID = res.ResourceID}
            If MarkProvided Then
                ResAssign.DateProvided = DateTime.Now
            End If
            ' The lookup model copies its dates from ResAssign, so both hold the same times.
            ' DateProvided stays empty unless MarkProvided is set.
            Dim LKRessA As New Models.LKResourceAssignmentModel With {.DateAssigned = ResAssign.DateAssigned, .DateProvided = ResAssign.DateProvided,
                .DateReturnDue = ResAssign.DateReturnDue, .ResourceAssignment = ResAssign.ResourceAssignment, .HireID = ResAssign.HireID, .ResourceCategoryType = res.ResourceCategoryType,
                .RefID = res.RefID, .ResourceDsc = res.ResourceDsc, .ResourceID = ResAssign.ResourceID}

            'Add and set as current
            Dim NewResAssign As New ResourceAssignmentViewModel(Me.ParentCollection.ResourceAssignmentViewModelCollection, True, ResAssign, New LKResourceAssignmentViewModel() With {.LKBaseModel = LKRessA}, False)

            'Ensure that all the pick list values are loaded
            Await NewResAssign.LoadLookupsAsync

            Me.ParentCollection.ResourceAssignmentViewModelCollection.RaisePropertyChanged("AssignmentsVisible")
            ' The list is refreshed before the new assignment is made current in it.
            Me.ParentCollection.ResourceAssignmentViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetFirstOrCurrentRecord)
            Await Me.ParentCollection.ResourceAssignmentViewModelCollection.SetCurrentListItemAsync(NewResAssign)

            Me.Status = "A"

            Me.RaisePropertyChanged("QuantityAssigned")
            Me.RaisePropertyChanged("QuantityAssignedColour")

            ' This is reached only if every step above succeeded. On any exception, Status and
            ' ResourcesAssigned stay unchanged.
            Me.ResourcesAssigned = True

        Catch ex As Exception
            ' The exception is shown and not rethrown, so the returned task still completes
            ' normally.
            DisplayErrorMessage("Assign Resource", ex.Message, True)
        End Try
    End Function

    Protected Overrides Async Function ReturnResourceAsync(ResAssignmentViewModel As IResourceAssignmentViewModel, ReturnedDate As DateTime) As Task(Of ServerReplyContext)

        ' This returns an empty context without a server call.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Returns the Service record as the first record in the list
    ''' </summary>
    ''' <returns></returns>
    Protected NotOverridable Overrides Async Function GetItemAsync(hireID As Guid, requireFilingCategories As List(Of Guid)) As Task(Of ServerReplyContext)

        Return Await Me.Proxy.GetItemAsync(hireID)

    End Function
    ''' <summary>
    ''' Reloads the current hire record
    ''' </summary>
    ''' <returns></returns>
    Public Async Function RefreshItemAsync(requireFilingCategories As List(Of Guid)) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.HireID, requireFilingCategories)
    End Function

    Public Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)
        ' Saving always includes all dependants and overwrites any mask set before.
        Me.IncludeDependantsMask = UpdateIncludeDependants.All
        Return Await MyBase.UpdateAsync()
    End Function

End Class
