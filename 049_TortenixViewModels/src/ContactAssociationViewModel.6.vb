Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Server Calls"
    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The overload below reads Me.ID, so the ID must be stored before it is called.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'process
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Returns an empty reply without calling the server and leaves the current item unchanged.
        If Not UpdateRequired() Then Return New ServerReplyContext

        'make sure our lookups are loaded
        If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookups()

        ' Lookups are loaded only when this item has no parent collection.
        BeforeGetItem()


        'define server reply object
        Dim ServerReply As ServerModelReplyContext(Of ContactAssociationModel)

        'create proxy
        Dim ContactAssociationProxy As New ContactAssociationProxy

        'get instantiate ServerReply by calling proxy GetContactAssociationAsync
        ServerReply = Await ContactAssociationProxy.GetContactAssociationAsync(Me.ID, False)

        'explicitly set success = false if the item is not found
        If ServerReply.Success AndAlso ServerReply.Model Is Nothing Then
            ' A successful call with no model counts as not found. Returning here leaves the
            ' current ItemModel untouched.
            ServerReply.ResultInformation = ""
            ServerReply.Success = False
            ServerReply.ErrorContext = New ErrorContext(String.Format("ContactAssociation with ID {0} not found", Me.ID), "", "")
            Return ServerReply.ToServerReplyContext
        End If

        'copy item (don't explicitly set each field is this code can be used to keep 2 ViewModels synchronized
        If ServerReply.Success Then
            Me.ItemModel = ServerReply.Model

            ' Linked tables load after ItemModel is replaced and before AfterGetItem, so the hook
            ' sees them.
            LoadLinkedTables()

            Me.AfterGetItem()

            'prior to setting last loaded, tell the binding UI that the entire "Me" object has been modified
            RaisePropertyChanged("")

            'reset modified flag
            Me.Modified = False
        End If

        Return ServerReply.ToServerReplyContext
    End Function
#End Region

#Region "Save"

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        'define the ServerResults object that will contain the results of this call
        Dim ServerResults As ServerReplyContext

        'make sure it is OK to save
        ServerResults = OKToSave()

        'process
        If ServerResults.Success = True Then

            ' Each step runs only if the previous one succeeded. The first failing result is
            ' returned, so a failed BeforeUpdateUserCode stops the save before the server is
            ' called.
            ServerResults = Await BeforeUpdateUserCode()

            If ServerResults.Success = True Then
                'create the ContactAssociationProxy object
                Dim ContactAssociationProxy As New ContactAssociationProxy

                'save changes through the proxy
                ServerResults = Await ContactAssociationProxy.UpdateContactAssociationAsync(Me.ItemModel, False)

                If ServerResults.Success = True Then
                    ' If this hook fails, the server row is already updated, but Modified stays
                    ' set and the sync cache is not refreshed.
                    ServerResults = Await AfterUpdateUserCode()

                    If ServerResults.Success = True Then
                        'clear all changes from viewmodel
                        Me.Modified = False
                        ' The same proxy is reused to push the saved values into the sync cache.
                        Await UpdateLKData(ContactAssociationProxy)
                    End If
                End If
            End If
        End If

        Return ServerResults
    End Function

    'this subroutine should be called with every save call after the database update occurs to update the cache.  
    Public Async Function UpdateLKData(ContactAssociationProxy As ContactAssociationProxy) As Task
        'update the cache with data from the save call.  This is a "good practice" to keep information updated.
        If Me.ItemModel.WasAddedOrModified = True Then
            'create a LK object to add to the collection
            Dim syncContactAssociationModel As syncContactAssociationModel

            'instantiate the LK object
            syncContactAssociationModel = New Tortenix.Models.syncContactAssociationModel

            'load the LK object
            syncContactAssociationModel.ContactAssociation = Me.ContactAssociation
            ' WasAddedOrModified is checked first, so an item flagged both ways is refreshed in
            ' the cache, not removed.
            syncContactAssociationModel.ContactID = Me.ContactID
            syncContactAssociationModel.ChildContactID = Me.ChildContactID
            syncContactAssociationModel.JobRole = Me.JobRole
            syncContactAssociationModel.IsPrimaryContact = Me.IsPrimaryContact
            syncContactAssociationModel.JobTitle = Me.JobTitle
            syncContactAssociationModel.Persona = Me.Persona
            syncContactAssociationModel.Tags = Me.Tags
            'refresh the item in the lookup cache
            Await ContactAssociationProxy.UpdateContactAssociationToSyncAsync(True, syncContactAssociationModel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            'remove the item from the lookup cache
            Await ContactAssociationProxy.DeleteContactAssociationToSyncAsync(True, Me.ContactAssociation, False)
        End If

    End Function

#End Region


End Class
