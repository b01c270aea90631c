' Sends a resource assignment's pending add, edit or delete to a sync proxy, and loads lookup view
' models for pupils, contacts, hires and resources from server proxies when they are needed. Each
' lookup loader queries only while its cached property is Nothing, so calls after a success cost
' nothing. A failed reply is shown through DisplayErrorMessage and leaves the property Nothing, so
' the next call tries again. UpdateLKDataAsync reads the ItemModel flags and the current property
' values, so edits should be complete before it runs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel


#Region " --- DataBase --- "
    Public Overloads Async Function UpdateLKDataAsync(ByVal ResourceAssignmentProxy As ResourceAssignmentProxy) As Task
        ' ElseIf means an item flagged both added-or-modified and deleted is only updated. An item
        ' with neither flag sends nothing.
        If Me.ItemModel.WasAddedOrModified Then
            ' A fresh model is built from the current property values, so the proxy gets a
            ' snapshot of the item as it is now.
            Dim aNewResourceAssignmentModel As ResourceAssignmentModel = New ResourceAssignmentModel With
            {
            .ResourceAssignment = ResourceAssignment,
            .ResourceID = ResourceID,
            .HireID = HireID,
            .ContactID = ContactID,
            .DateAssigned = DateAssigned,
            .DateReturned = DateReturned,
            .DateProvided = DateProvided,
            .DateReturnDue = DateReturnDue,
            .Notes = Notes
            }
            Await ResourceAssignmentProxy.UpdateResourceAssignmentToSyncAsync(True, aNewResourceAssignmentModel)
        ElseIf Me.ItemModel.WasDeleted Then
            ' A delete sends only the ResourceAssignment value, not a full model.
            Await ResourceAssignmentProxy.DeleteResourceAssignmentToSyncAsync(True, Me.ResourceAssignment)
        End If
    End Function

#End Region

#Region " --- LookupEnsure ---"

    ''' <summary>
    ''' The body is empty, so awaiting this completes at once and loads nothing.
    ''' </summary>
    Public Async Function LoadHireLocalViewModelAsync() As Task
        ' Load whatever is needed from the local database.
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' make sure you load a lookup before you call upon it in the lookup property code
        ' make sure you set lookupsloaded to false so that BaseViewModel.EnsureLookupsAsync() method knows it has to do some work now.
        LookupsLoaded = True ' <- set this to true only after everything was loaded from the Db.
        ' Wrapping True in a completed task returns the result synchronously.
        Return Await Task.FromResult(True)
    End Function

    Public Enum VMResourceAssignmentListLookupEnum
        Pupil
    End Enum
    Public Async Function LoadListLookupsAsync(ByVal ListLookup As VMResourceAssignmentListLookupEnum) As Task
        Select Case ListLookup

            Case VMResourceAssignmentListLookupEnum.Pupil
                ' Once PupilLK is built, it is reused and never refreshed by this method.
                If PupilLK Is Nothing Then
                    Dim ReplyContext As ServerLKModelListReplyContext(Of LKPupilModel) = Await (New PupilProxy(Me.UseMaster, False)).PupilLookupAsync("")
                    If Not ReplyContext.Success Then
                        Me.DisplayErrorMessage("Error Loading Pupil Lookup", ReplyContext.ErrorContext.ToString, True)
                    Else
                        ' A new list replaces the cached one only on success, so a failed reply
                        ' keeps PupilLK Nothing and a later call retries.
                        PupilLK = New List(Of LKPupilViewModel)
                        For Each aLKPupilModel As LKPupilModel In ReplyContext.ModelList
                            PupilLK.Add(New LKPupilViewModel With {.LKPupilModel = aLKPupilModel})
                        Next
                        ' Adding items to a List raises no change notice, so the notice is raised
                        ' once after the list is full.
                        RaisePropertyChanged(NameOf(PupilLK))
                    End If
                End If


        End Select
    End Function

#End Region

#Region " --- LookupValueEnsure ---"

    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        ' The server is queried only while ContactID_ContactLK is Nothing. A failed reply is shown to
        ' the user rather than thrown.
        If ContactID_ContactLK Is Nothing Then
            Dim aReplyContext As ServerLKModelReplyContext(Of LKContactModel) = Await (New ContactProxy(Me.UseMaster)).ContactLookupItemAsync(ContactID)
            If Not aReplyContext.Success Then
                Me.DisplayErrorMessage("Error Loading Contact Lookup", aReplyContext.ErrorContext.ToString, True)
            Else
                ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = aReplyContext.Model}
            End If
        End If
    End Function
    ''' <summary>
    ''' Like the contact loader, this checks only for Nothing. A cached item is kept even if HireID
    ''' changes later.
    ''' </summary>
    Public Async Function EnsureHireID_HireLKLoadedAsync() As Task
        If HireID_HireLK Is Nothing Then
            Dim aReplyContext As ServerLKModelReplyContext(Of LKHireModel) = Await (New HireProxy(Me.UseMaster)).HireLookupItemAsync(HireID)
            If Not aReplyContext.Success Then
                Me.DisplayErrorMessage("Error Loading Hire Lookup", aReplyContext.ErrorContext.ToString, True)
            Else
                HireID_HireLK = New LKHireViewModel With {.LKHireModel = aReplyContext.Model}
            End If
        End If
    End Function
    ''' <summary>
    ''' The item is fetched by the ResourceID value current at the first successful call.
    ''' </summary>
    Public Async Function EnsureResourceID_ResourceLKLoadedAsync() As Task
        If ResourceID_ResourceLK Is Nothing Then
            Dim aReplyContext As ServerLKModelReplyContext(Of LKResourceModel) = Await (New ResourceProxy(Me.UseMaster)).ResourceLookupItemAsync(ResourceID)
            If Not aReplyContext.Success Then
                Me.DisplayErrorMessage("Error Loading Resource Lookup", aReplyContext.ErrorContext.ToString, True)
            Else
                ResourceID_ResourceLK = New LKResourceViewModel With {.LKResourceModel = aReplyContext.Model}
            End If
        End If
    End Function


#End Region

#Region " --- State Methods and Dirty Code ---"

#End Region

End Class
