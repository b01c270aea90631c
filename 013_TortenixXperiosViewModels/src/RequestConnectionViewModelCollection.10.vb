' UpdateListAsync sends the collection's pending changes to the server through one
' RequestConnectionProxy. It runs the process hooks for every item, then the before-update hooks
' for items that need updating, then one bulk update call. After that it refreshes the lookup
' models, sends sync updates and deletes, runs the after-update hooks and updates progress. Last
' come the after-process hooks, then change acceptance and removal of deleted items. Every step
' returns the first unsuccessful ServerReplyContext at once, so a failure skips all later steps,
' including AcceptAllChanges.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

    ''' <summary>
    ''' ObjectStateAction is passed to IsUpdateRequired in every filter below, so it decides which
    ''' items count as needing an update. The default is All.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ctx As New ServerReplyContext
        ' This one proxy instance serves every server call in the method.
        Dim RequestConnectionProxy As New RequestConnectionProxy(Me.UseMaster, False)

        'build to support sync upload
        Dim NewModels As New List(Of RequestConnectionModel)
        ' XDLModels collects only the RequestConnectionID of deleted items, because the sync
        ' delete call takes IDs, not models.
        Dim XDLModels As New List(Of Guid)

        'for each RequestConnectionViewModel 
        For Each vm In Me.VmList
            ' These hooks run for every item, whatever its state, before any server call, so a
            ' failure here leaves the server untouched.
            ctx = Await vm.BeforeUpdateProcessUserCodeAsync()
            If Not ctx.Success Then
                Return ctx
            End If
        Next

        'run any pre-update custom actions on the collection
        For Each RequestConnectionViewModel In Me.VmList.Where(Function(x) x.ItemModel.IsUpdateRequired(ObjectStateAction))
            ctx = Await RequestConnectionViewModel.BeforeUpdateUserCodeAsync()
            If Not ctx.Success Then
                Return ctx
            End If
        Next

        ' An empty list skips the whole server block, so no update, lookup, sync or after-update
        ' hook runs, and the progress counter is not increased.
        Dim RequestConnectionModelList = Me.VmList.Where(Function(x) x.ItemModel.IsUpdateRequired(ObjectStateAction)).Select(Function(RequestConnectionViewModel) RequestConnectionViewModel.ItemModel).ToList
        If RequestConnectionModelList.Count > 0 Then
            ctx = Await RequestConnectionProxy.UpdateRequestConnectionModelListAsync(RequestConnectionModelList)
            If Not ctx.Success Then
                Return ctx
            End If

            '# lookups
            If ctx.Success Then
                'run any item updates from various lookups and data sources
                For Each RequestConnectionViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' The lookup makes one server call per added or modified item. A failed reply,
                    ' or one with no model, leaves the existing lookup model in place and does not
                    ' stop the update.
                    Dim LKRequestConnectionLookupItemServerReply = Await RequestConnectionProxy.RequestConnectionLookupItemAsync(RequestConnectionViewModel.RequestConnectionID)
                    If LKRequestConnectionLookupItemServerReply.Success AndAlso RequestConnectionViewModel.LKRequestConnectionViewModel IsNot Nothing AndAlso LKRequestConnectionLookupItemServerReply.Model IsNot Nothing Then
                        RequestConnectionViewModel.LKRequestConnectionViewModel.LKRequestConnectionModel = LKRequestConnectionLookupItemServerReply.Model
                    End If
                Next
            Else
                Return ctx
            End If

            'run any item updates from various lookups and data sources
            For Each RequestConnectionViewModel In Me.VmList.Where(Function(x) x.ItemModel.IsUpdateRequired(ObjectStateAction))

                'if it's a temp Model then ....
                If RequestConnectionViewModel.LKRequestConnectionViewModel IsNot Nothing AndAlso RequestConnectionViewModel.LKRequestConnectionViewModel.ModifyProperties Then
                    ' Only items whose lookup view model has ModifyProperties set reach here.
                    ' Added or modified items are copied into NewModels, deleted ones go to
                    ' XDLModels, and others are skipped.
                    If RequestConnectionViewModel.ItemModel.IsAddedOrModified Then
                        ' The copy is made field by field, so a property added to
                        ' RequestConnectionModel is not synced unless a matching line is added
                        ' here.
                        Dim NewModel As New RequestConnectionModel
                        NewModel.RequestConnectionID = RequestConnectionViewModel.RequestConnectionID
                        NewModel.RequestConnectionStatus = RequestConnectionViewModel.RequestConnectionStatus
                        NewModel.PupilID = RequestConnectionViewModel.PupilID
                        NewModel.ContactID = RequestConnectionViewModel.ContactID
                        NewModel.SchoolID = RequestConnectionViewModel.SchoolID
                        NewModel.TeacherID = RequestConnectionViewModel.TeacherID
                        NewModel.DietaryNeeds = RequestConnectionViewModel.DietaryNeeds
                        NewModel.SpecialAccess = RequestConnectionViewModel.SpecialAccess
                        NewModel.MedicalNotes = RequestConnectionViewModel.MedicalNotes
                        NewModel.FirstName = RequestConnectionViewModel.FirstName
                        NewModel.LastName = RequestConnectionViewModel.LastName
                        NewModel.Email = RequestConnectionViewModel.Email
                        NewModel.SEND = RequestConnectionViewModel.SEND
                        NewModel.LookedAfterChild = RequestConnectionViewModel.LookedAfterChild
                        NewModel.SchoolYearOffset = RequestConnectionViewModel.SchoolYearOffset
                        NewModel.BeenInCare = RequestConnectionViewModel.BeenInCare
                        NewModel.TimeInCare = RequestConnectionViewModel.TimeInCare
                        NewModel.YoungCarer = RequestConnectionViewModel.YoungCarer
                        NewModel.EthnicGroup = RequestConnectionViewModel.EthnicGroup
                        NewModel.DOB = RequestConnectionViewModel.DOB
                        NewModel.NationalityCode = RequestConnectionViewModel.NationalityCode
                        NewModel.Gender = RequestConnectionViewModel.Gender
                        NewModel.Pronouns = RequestConnectionViewModel.Pronouns
                        NewModel.GenderSelfIdentify = RequestConnectionViewModel.GenderSelfIdentify
                        NewModel.EthnicitySelfIdentify = RequestConnectionViewModel.EthnicitySelfIdentify
                        NewModel.RelationshipType = RequestConnectionViewModel.RelationshipType
                        NewModel.RequestDateTime = RequestConnectionViewModel.RequestDateTime
                        NewModel.HireRequired = RequestConnectionViewModel.HireRequired
                        NewModel.ResourceGroup = RequestConnectionViewModel.ResourceGroup
                        NewModel.ResourceType = RequestConnectionViewModel.ResourceType
                        NewModel.ActivityPlan = RequestConnectionViewModel.ActivityPlan
                        NewModel.HireRemission = RequestConnectionViewModel.HireRemission
                        NewModels.Add(NewModel)
                    ElseIf RequestConnectionViewModel.ItemModelBase.IsDeleted Then
                        XDLModels.Add(RequestConnectionViewModel.RequestConnectionID)
                    End If
                End If

            Next

            ' The sync update and sync delete each run only when their list has entries. Updates
            ' are sent before deletes.
            If NewModels.Count > 0 Then
                ctx = Await RequestConnectionProxy.UpdateRequestConnectionListToSyncAsync(True, NewModels)
                If Not ctx.Success Then
                    Return ctx
                End If
            End If

            If XDLModels.Count > 0 Then
                ctx = Await RequestConnectionProxy.DeleteRequestConnectionListToSyncAsync(True, XDLModels)
                If Not ctx.Success Then
                    Return ctx
                End If
            End If

            '-------------------------------------------------------------

            'run any post-update custom actions on the collection
            For Each RequestConnectionViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ctx = Await RequestConnectionViewModel.AfterUpdateUserCodeAsync()
                If Not ctx.Success Then
                    Return ctx
                End If
            Next

            ' Progress rises by one per collection update, not per item, and only when a root view
            ' model is attached.
            If Me.RootViewModel IsNot Nothing Then
                '## update progress ##
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each vm In Me.VmList
            ctx = Await vm.AfterUpdateProcessUserCodeAsync()
            If Not ctx.Success Then
                ' On a failed after-process hook, that item's Modified flag is cleared before
                ' returning. AcceptAllChanges is still skipped for every item.
                vm.Modified = False
                Return ctx
            End If
        Next

        'need to accept internal item changes after successful updates
        For Each RequestConnectionViewModel In Me.VmList.Where(Function(x) x.ItemModel.IsUpdateRequired(ObjectStateAction)).ToList
            RequestConnectionViewModel.ItemModel.AcceptAllChanges()

            ' Items still marked Deleted after accepting changes are dropped from VmList, so the
            ' view no longer shows removed records.
            If RequestConnectionViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(RequestConnectionViewModel)
            End If
        Next

        ' The result is the context from the last call made. When no hook or server call ran, it
        ' is the fresh context created at the start.
        Return ctx
    End Function

End Class
