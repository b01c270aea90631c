' Loads, saves and syncs one group member record through a GroupMemberProxy, with ItemModel as the
' state the view binds to. GetItem with an ID stores the ID and delegates to the parameterless
' overload. That overload skips the fetch when no update is required, and otherwise wraps the
' proxy fetch in the BeforeGetItem and AfterGetItem hooks. Save runs validation, the before-update
' hook, the proxy update and the after-update hook in that order, and stops at the first failed
' reply. Only after all of these succeed does it push a sync copy through UpdateLKData.
#Region "Imports..."
Imports Tortenix.Core.ViewModels
Imports System.CodeDom.Compiler
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
#End Region
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " Reload Item "

    ''' <summary>
    ''' Being an Async Sub, this cannot be awaited, so the Reading flag is what marks a fetch in
    ''' progress; it is cleared on both the success and the failure paths.
    ''' </summary>
    Private Async Sub ReadAdditionalInformationXML()
        ItemModel.AdditionalInformationXML_Reading = True
        Dim GroupMemberProxy As New GroupMemberProxy
        Dim LoadContext = Await GroupMemberProxy.GetGroupMemberAdditionalInformationXMLAsync(GroupMemberID, False)
        If LoadContext.Success Then
            ItemModel.AdditionalInformationXML_Read = True
            ItemModel.AdditionalInformationXML = LoadContext.ReplyObject
            RaisePropertyChanged("AdditionalInformationXML")
            RaisePropertyChanged("AdditionalInformationXML_Visible")
            RaisePropertyChanged("AdditionalInformationXML_Formatted")
            PropertyModified("AdditionalInformationXML", "", False)
        Else
            DisplayErrorMessage("Get GroupMember AdditionalInformationXML", LoadContext.ErrorContext, Nothing)
        End If
        ItemModel.AdditionalInformationXML_Reading = False
    End Sub

#End Region

#Region "Get Item"

    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function


    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Returns a fresh ServerReplyContext without contacting the proxy.
        If UpdateRequired() = False Then
            Return New ServerReplyContext
        End If


        ' Only a standalone item loads its own lookups; an item that belongs to a ParentCollection
        ' skips this step.
        If ParentCollection Is Nothing Then
            With Me
                Dim CheckLookupsLoaded = .LookupsLoaded
                .LookupsLoaded = Await .LoadLookups
            End With
        End If

        BeforeGetItem()

        Dim GroupMemberProxy As New GroupMemberProxy
        Dim LoadContext = Await GroupMemberProxy.GetGroupMemberAsync(ID, False)

        If LoadContext.Success Then
            ' A successful call with no model means the ID matched nothing, so the reply is turned
            ' into a failure that carries a "not found" message naming the ID.
            If LoadContext.Model Is Nothing Then
                With LoadContext
                    .ResultInformation = ""
                    .Success = False
                    .ErrorContext = New ErrorContext(String.Format("GroupMember with ID {0} not found", Me.ID), "", "")
                    Return .ToServerReplyContext
                End With
            End If

            ItemModel = LoadContext.Model

            LoadLinkedTables()

            AfterGetItem()

            ' An empty property name tells bindings that every property changed, and Modified is
            ' then cleared so freshly loaded data does not count as unsaved edits.
            RaisePropertyChanged("")
            Modified = False

        End If

        ' On a failed fetch, the proxy's reply is returned as-is and ItemModel keeps its previous
        ' value.
        Return LoadContext.ToServerReplyContext

    End Function

#End Region

#Region "Save Item"

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim SaveContext As ServerReplyContext
        SaveContext = OKToSave()

        If SaveContext.Success = False Then
            Return SaveContext
        End If

        SaveContext = Await BeforeUpdateUserCode()

        If SaveContext.Success = False Then
            Return SaveContext
        End If

        Dim GroupMemberProxy As New GroupMemberProxy
        SaveContext = Await GroupMemberProxy.UpdateGroupMemberAsync(ItemModel, False)

        If SaveContext.Success = False Then
            Return SaveContext
        End If

        'call user defined after update function
        SaveContext = Await AfterUpdateUserCode()
        If SaveContext.Success = False Then
            Return SaveContext
        End If

        ' Modified is cleared only after both the update and the after-update hook succeed; the
        ' sync that follows does not affect the returned SaveContext.
        Modified = False

        Await UpdateLKData(GroupMemberProxy)

        Return SaveContext

    End Function
#End Region

#Region "Update LK Data"
    ''' <summary>
    ''' Sends a full field-by-field copy when the item was added or modified, and only the ID when
    ''' it was deleted; in any other state nothing is sent, and the sync replies are discarded.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal GroupMemberProxy As GroupMemberProxy) As Task
        Dim SyncModel As syncGroupMemberModel
        If ItemModel.WasAddedOrModified() Then
            SyncModel = New syncGroupMemberModel
            SyncModel.GroupMemberID = GroupMemberID
            SyncModel.GroupID = GroupID
            SyncModel.PupilID = PupilID
            SyncModel.Status = Status
            SyncModel.StartDate = StartDate
            SyncModel.FinishDate = FinishDate
            SyncModel.Subject = Subject
            SyncModel.Part = Part
            SyncModel.MemberNo = MemberNo
            SyncModel.Notes = Notes
            SyncModel.Booker = Booker
            SyncModel.LeaveReason = LeaveReason
            SyncModel.ApplicationDateTime = ApplicationDateTime
            SyncModel.ApplicationRef = ApplicationRef
            SyncModel.AdditionalInformationXML = AdditionalInformationXML
            SyncModel.AdditionalInformationForm = AdditionalInformationForm
            SyncModel.AuditionApplicant = AuditionApplicant
            SyncModel.Tags = Tags
            SyncModel.Debtor = Debtor
            SyncModel.InvoiceTransID = InvoiceTransID

            Await GroupMemberProxy.UpdateGroupMemberToSyncAsync(True, SyncModel, False)

        ElseIf ItemModel.WasDeleted() Then
            Await GroupMemberProxy.DeleteGroupMemberToSyncAsync(True, GroupMemberID, False)
        End If

    End Function

#End Region

End Class
