' Loads one contact association through ContactAssociationProxy into ItemModel, saves it back, and
' mirrors the saved or deleted state to a sync target. GetItemAsync checks whether an update is
' needed, loads lookups, runs the before hook, fetches the model, then runs the linked-table and
' after hooks before clearing Modified. SaveDataAsync runs the before hook, the proxy update and
' the after hook in that order, and stops at the first failure. Only when all three succeed does
' it clear Modified and pass the same proxy to UpdateLKDataAsync.
Imports Microsoft.VisualBasic.CompilerServices
Imports Tortenix.Xperios.Client.Enumerations
Imports Tortenix.Xperios.Client.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored before any early return, so later loading steps see the requested mask.
        Me.IncludeDependantsMask = IncludeDependantsMask

        Dim result As New ServerModelReplyContext(Of ContactAssociationModel)

        ' When no update is needed, a fresh reply comes back and ItemModel and Modified stay
        ' untouched.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        ' Lookups load only for a standalone item; an item held in a parent collection skips this
        ' step.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim Proxy As New ContactAssociationProxy(Me.UseMaster)
        result = Await Proxy.GetContactAssociationModelAsync(ID)

        ' A failed fetch returns the proxy's own reply and leaves ItemModel as it was.
        If result.Success = False Then
            GoTo ExitPoint
        End If


        ' A successful call with no model becomes a failure carrying an error context, so callers
        ' never get success with a missing item.
        If result.Model Is Nothing Then
            With result
                .ResultInformation = ""
                .Success = False
                .ErrorContext = New ErrorContext("ContactAssociation with ID " & ID.ToString() & " not found")
#If DEBUG Then
                Console.WriteLine("ContactAssociation with ID " & ID.ToString() & " not found")
#End If
            End With
            Return result.ToServerReplyContext()
        End If

        ' Set before the linked-table and after hooks, which work on the loaded item.
        Me.ItemModel = result.Model

        Dim LinkedTablesResult As ServerReplyContext = Await Me.LoadLinkedTablesAsync()
        If LinkedTablesResult.Success = False Then
            GoTo ExitPoint
        End If

        Dim AfterGetResult As ServerReplyContext = Await Me.AfterGetItemAsync()
        ' A failing after hook returns its own reply, and Modified keeps its earlier value.
        If AfterGetResult.Success = False Then Return AfterGetResult
        Me.Modified = False
ExitPoint:
        Return result.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Dim result As New ServerReplyContext

        Return Await Task.FromResult(result)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext

        Return Await Task.FromResult(result)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim Proxy As ContactAssociationProxy

        ' The before hook can stop the save; its reply is returned as it stands.
        result = Await Me.BeforeUpdateUserCodeAsync()
        If result.Success = False Then
            GoTo ExitPoint
        End If

        Proxy = New ContactAssociationProxy(Me.UseMaster)
        result = Await Proxy.UpdateContactAssociationModelAsync(Me.ItemModel)
        If result.Success = False Then
            GoTo ExitPoint
        End If

        result = Await Me.AfterUpdateUserCodeAsync()
        If result.Success = False Then
            GoTo ExitPoint
        End If

        Me.Modified = False

        ' Runs after Modified is cleared, and its outcome does not change the returned reply.
        Await Me.UpdateLKDataAsync(Proxy)
ExitPoint:
        Return result
    End Function

    Public Async Function UpdateLKDataAsync(ByVal ContactAssociationProxy As ContactAssociationProxy) As Task
        ' An added or modified item sends a full copy of the current property values. A deleted
        ' item sends only the ContactAssociation value. Any other state sends nothing.
        If Me.ItemModel.WasAddedOrModified() = True Then
            Dim ContactAssociationSync As Models.ContactAssociationModel = New Models.ContactAssociationModel With
                    {.ContactAssociation = Me.ContactAssociation, .ContactID = Me.ContactID, .ChildContactID = Me.ChildContactID, .JobRole = Me.JobRole, .IsPrimaryContact = Me.IsPrimaryContact, .JobTitle = Me.JobTitle, .Persona = Me.Persona, .Tags = Me.Tags, .PortalAccess = Me.PortalAccess, .Email = Me.Email, .SignSLAs = Me.SignSLAs, .ConfirmDiary = Me.ConfirmDiary}
            Await ContactAssociationProxy.UpdateContactAssociationToSyncAsync(True, ContactAssociationSync)
        ElseIf Me.ItemModel.WasDeleted() = True Then
            Await ContactAssociationProxy.DeleteContactAssociationToSyncAsync(True, Me.ContactAssociation)
        End If
    End Function

End Class
