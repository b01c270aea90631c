' Loads a group record and its large text fields for a record card view. Each Read method fetches
' one text field by GroupID through a new GroupProxy and sets that field's _Reading flag while the
' request runs. On success it stores the text, marks it read and raises change notifications; on
' failure it shows an error. GetItem stores the ID, returns early when no update is required,
' loads lookups, then fetches the group using the dependants mask.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of GroupModel)


#Region "Large Text Properties"

    ''' <summary>
    ''' Async Sub, so callers cannot await it. The _Reading flag is set before the request and
    ''' cleared after either outcome.
    ''' </summary>
    Private Async Sub ReadFullDsc()
        ItemModel.FullDsc_Reading = True

        Dim DataProxy = New GroupProxy
        Dim reply = Await DataProxy.GetGroupFullDscAsync(GroupID, False)
        If reply.Success Then
            ItemModel.FullDsc_Read = True
            ItemModel.FullDsc = reply.ReplyObject
            ' The _Visible notification is raised alongside the value so that bindings re-check
            ' visibility once the text arrives.
            RaisePropertyChanged(NameOf(FullDsc))
            RaisePropertyChanged(NameOf(FullDsc_Visible))
            PropertyModified(Of String)(NameOf(FullDsc), "", False)
        Else
            DisplayErrorMessage("Get Group FullDsc", reply.ErrorContext, Nothing)
        End If

        ItemModel.FullDsc_Reading = False
    End Sub

    ''' <summary>
    ''' Follows the same sequence as ReadFullDsc for the Audience field.
    ''' </summary>
    Private Async Sub ReadAudience()
        ItemModel.Audience_Reading = True

        Dim DataProxy = New GroupProxy
        Dim reply = Await DataProxy.GetGroupAudienceAsync(GroupID, False)
        If reply.Success Then
            ItemModel.Audience_Read = True
            ItemModel.Audience = reply.ReplyObject
            RaisePropertyChanged(NameOf(Audience))
            RaisePropertyChanged(NameOf(Audience_Visible))
            PropertyModified(Of String)(NameOf(Audience), "", False)
        Else
            DisplayErrorMessage("Get Group Audience", reply.ErrorContext, Nothing)
        End If

        ItemModel.Audience_Reading = False
    End Sub

    ''' <summary>
    ''' Follows the same sequence as ReadFullDsc for the MinimumRequirements field.
    ''' </summary>
    Private Async Sub ReadMinimumRequirements()
        ItemModel.MinimumRequirements_Reading = True

        Dim DataProxy = New GroupProxy
        Dim reply = Await DataProxy.GetGroupMinimumRequirementsAsync(GroupID, False)
        If reply.Success Then
            ItemModel.MinimumRequirements_Read = True
            ItemModel.MinimumRequirements = reply.ReplyObject
            RaisePropertyChanged(NameOf(MinimumRequirements))
            RaisePropertyChanged(NameOf(MinimumRequirements_Visible))
            PropertyModified(Of String)(NameOf(MinimumRequirements), "", False)
        Else
            DisplayErrorMessage("Get Group MinimumRequirements", reply.ErrorContext, Nothing)
        End If

        ItemModel.MinimumRequirements_Reading = False
    End Sub

    ''' <summary>
    ''' Follows the same sequence as ReadFullDsc for the Instructions field.
    ''' </summary>
    Private Async Sub ReadInstructions()
        ItemModel.Instructions_Reading = True

        Dim DataProxy = New GroupProxy
        Dim reply = Await DataProxy.GetGroupInstructionsAsync(GroupID, False)
        If reply.Success Then
            ItemModel.Instructions_Read = True
            ItemModel.Instructions = reply.ReplyObject
            RaisePropertyChanged(NameOf(Instructions))
            RaisePropertyChanged(NameOf(Instructions_Visible))
            PropertyModified(Of String)(NameOf(Instructions), "", False)
        Else
            DisplayErrorMessage("Get Group Instructions", reply.ErrorContext, Nothing)
        End If

        ItemModel.Instructions_Reading = False
    End Sub

#End Region

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the other overload reads Me.ID for the fetch.
        Me.ID = ID
        Dim reply = Await GetItem(IncludeDependantsMask)
        Return reply
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the caller gets a default reply and ItemModel is left
        ' unchanged.
        If Not UpdateRequired() Then Return New ServerReplyContext

        LookupsLoaded = Await LoadLookups()

        BeforeGetItem()

        Dim DataProxy = New GroupProxy
        Dim reply = Await DataProxy.GetGroupAsync(ID, Me.IncludeDependantsMask, False)

        If reply.Success Then
            ' A successful reply with no model is turned into a not-found failure, so ItemModel is
            ' never replaced with Nothing.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext($"Group with ID {ID} not found", "", "")
                Return reply.ToServerReplyContext
            End If

            ItemModel = reply.Model
            LoadLinkedTables()
            AfterGetItem()

            ' An empty name signals that every property changed. Modified is cleared after the
            ' notifications are raised.
            RaisePropertyChanged("")
            Modified = False
        End If

        ' On failure, ItemModel keeps its previous value.
        Return reply.ToServerReplyContext
    End Function
End Class
