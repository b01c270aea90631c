' Loads, saves and syncs a single contact activity item through ContactActivityItemProxy. GetItem
' with an ID stores it and delegates to the parameterless GetItem, which skips the fetch when no
' update is required and loads lookups only when there is no parent collection. Save runs
' OKToSave, the before-update hook, the proxy update and the after-update hook in that order,
' stopping at the first failing reply, then clears Modified and pushes the change to sync.
' ReadSubstitutionValues fetches substitution values separately, using the Reading and Read flags
' on ItemModel to track the request.
Imports Zendevio
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Declared Async Sub, so callers cannot await it; the Reading flag is the only sign that the
    ''' request is still in flight.
    ''' </summary>
    Private Async Sub ReadSubstitutionValues()

        ItemModel.SubstitutionValues_Reading = True

        Dim proxy As New ContactActivityItemProxy
        ' Values are requested by the ContactActivityItem key, not by ID.
        Dim reply = Await proxy.GetContactActivityItemSubstitutionValuesAsync(ContactActivityItem, False)
        If reply.Success Then
            ItemModel.SubstitutionValues_Read = True
            ItemModel.SubstitutionValues = reply.ReplyObject
            RaisePropertyChanged("SubstitutionValues")
            ' The visibility property is raised alongside the values so anything bound to it
            ' updates once data arrives.
            RaisePropertyChanged("SubstitutionValues_Visible")
            PropertyModified("SubstitutionValues", "", False)
        Else
            ' Read stays unset on failure, while Reading is still cleared below.
            BaseViewModel.DisplayErrorMessage("Get ContactActivityItem SubstitutionValues", reply.ErrorContext, Nothing)
        End If
        ItemModel.SubstitutionValues_Reading = False

    End Sub


    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Dim reply = Await GetItem(IncludeDependantsMask)
        Return reply
    End Function


    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, an empty reply is returned and the current ItemModel is kept.
        If Not UpdateRequired() Then Return New ServerReplyContext

        ' We only need to load if there is no parent collection.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookups()
        End If

        BeforeGetItem()

        Dim proxy As New ContactActivityItemProxy
        Dim reply = Await proxy.GetContactActivityItemAsync(ID, False)

        If reply.Success = True Then
            ' A successful reply with no model is turned into a failure, with a not-found message
            ' that includes the requested ID.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("ContactActivityItem with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext
            End If
            ItemModel = reply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' Notification happens only after the model and linked tables are in place, and
            ' Modified is then cleared so that loading is not counted as an edit.
            RaisePropertyChanged("")
            Modified = False
        End If

        Return reply.ToServerReplyContext

    End Function


    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' Each stage overwrites reply, so the caller gets either the first failing reply or the
        ' after-update hook's reply.
        Dim reply = OKToSave()
        If reply.Success Then

            Dim preUpdateReply = Await BeforeUpdateUserCode()

            reply = preUpdateReply
            If reply.Success Then

                Dim proxy As New ContactActivityItemProxy
                reply = Await proxy.UpdateContactActivityItemAsync(ItemModel, False)
                If reply.Success Then

                    Dim postUpdateReply = Await AfterUpdateUserCode()

                    reply = postUpdateReply
                    If reply.Success Then
                        Modified = False
                        ' The sync result is not checked, so it never changes the reply returned
                        ' from Save.
                        Await UpdateLKData(proxy)
                        Return reply
                    Else
                        Return reply
                    End If

                Else
                    Return reply
                End If

            Else
                Return reply
            End If

        Else
            Return reply
        End If

    End Function


    ''' <summary>
    ''' Sends an upsert when the model was added or modified, a delete when it was deleted, and
    ''' nothing otherwise.
    ''' </summary>
    Public Async Function UpdateLKData(ContactActivityItemProxy As ContactActivityItemProxy) As Task

        If ItemModel.WasAddedOrModified() Then
            ' The sync model is filled from the view model's current property values.
            Dim syncModel As New syncContactActivityItemModel
            syncModel.ContactActivityItem = ContactActivityItem
            syncModel.ContactActivity = ContactActivity
            syncModel.ContactID = ContactID
            syncModel.Recipient = Recipient
            syncModel.ToAddress = ToAddress
            syncModel.Annotation = Annotation
            syncModel.SubstitutionValues = SubstitutionValues
            syncModel.LinkType = LinkType
            syncModel.LinkID = LinkID
            syncModel.CCopy = CCopy
            syncModel.BCCopy = BCCopy
            syncModel.ViewedDate = ViewedDate
            syncModel.Archive = Archive

            Await ContactActivityItemProxy.UpdateContactActivityItemToSyncAsync(True, syncModel, False)

        ElseIf ItemModel.WasDeleted() Then
            Await ContactActivityItemProxy.DeleteContactActivityItemToSyncAsync(True, ContactActivityItem, False)

        End If

    End Function


    ''' <summary>
    ''' There are no lookups for this item, so this always reports them as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function


End Class
