' Part of the view model for a vision assignment. It decides whether the workflow description and
' archive fields are visible and what label the archive field shows. It also loads the assignment
' from the server. GetItemAsync stores the dependants mask and fetches the model through the
' proxy. It then calls LoadLinkedTablesAsync, which hands child item models to the child
' collection when mask bit 1 is set, runs AfterGetItemAsync, and clears Modified.
' GetLinkedTablesAsync separately fetches those child items from the server into ItemModel.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel


#Region "VisionWorkflow_VisionWorkflowDsc Properties"

    ''' <summary>
    ''' A user-code Hide or Show decides outright, and any unrecognised value hides. When nothing is
    ''' specified, an empty description is hidden only in read-only mode. For example, read-only
    ''' with "" gives False, while edit mode with "" gives True.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_VisionWorkflowDsc_Visible As Boolean
        Get
            Dim visibilityDependent As TortenixCoreEnums.CheckVisibilityEnum
            visibilityDependent = UserCodeCheckVisibility("VisionWorkflow_VisionWorkflowDsc")

            Select Case visibilityDependent
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.[ReadOnly] Then
                        ' VB string equality treats Nothing as equal to "", so a missing
                        ' description is hidden too.
                        If VisionWorkflow_VisionWorkflowDsc = "" Then Return False

                        Return True
                    End If

                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "VisionWorkflow_Archive Properties"

    ''' <summary>
    ''' A user-specific label wins, and otherwise the language lookup for "Archive" supplies the
    ''' text.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_Archive_Label As String
        Get
            Dim label_dsc As String = ""

            'Try User-specific label (won't set label_dsc if unavailable)
            If UserGetLabelDsc("VisionWorkflow_Archive", label_dsc) = False Then
                'Fall back to overall
                label_dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return label_dsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description field, Notspecified shows the archive field in every view mode, since
    ''' both branches return True.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_Archive_Visible As Boolean
        Get
            Dim visibilityDependent As TortenixCoreEnums.CheckVisibilityEnum
            visibilityDependent = UserCodeCheckVisibility("VisionWorkflow_Archive")

            Select Case visibilityDependent
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.[ReadOnly] Then
                        Return True
                    End If

                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Methods"

#Region "Overrides"

    ''' <summary>
    ''' Loads only when no model is held yet. An already loaded model is not refreshed, and the
    ''' caller gets the same empty reply the class uses for success.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If

        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Reloads the current assignment by passing its VisionAssignment key to the ID overload.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = VisionAssignmentDependantEnum.None) As Task(Of ServerReplyContext)
        Dim serverResponse As ServerReplyContext
        serverResponse = Await GetItemAsync(VisionAssignment, IncludeDependantsMask)

        Return serverResponse

    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = VisionAssignmentDependantEnum.None) As Task(Of ServerReplyContext)
        ' Stored first because both linked-table methods read Me.IncludeDependantsMask rather than
        ' the parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' Have we loaded lookups
        If ParentCollection Is Nothing Then
            ' Lookups are loaded here only for a standalone item; with a parent collection this
            ' step is skipped.
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim serverResponse As ServerModelReplyContext(Of VisionAssignmentModel)
        serverResponse = Await New DataProxy.VisionAssignmentProxy(UseMaster, False).GetVisionAssignmentModelAsync(ID, IncludeDependantsMask)
        If serverResponse.Success Then
            ' The server can report success without returning a model. That case becomes a
            ' not-found failure, and the previous ItemModel is kept.
            If serverResponse.Model Is Nothing Then
                serverResponse.ResultInformation = ""
                serverResponse.Success = False
                serverResponse.ErrorContext = New ErrorContext(String.Format("VisionAssignment with ID {0} not found", ID), "", "")
                Return serverResponse.ToServerReplyContext
            Else
                ItemModel = serverResponse.Model
            End If


            ' ItemModel is already replaced at this point, so an early return here or after
            ' AfterGetItemAsync leaves the new model loaded while Modified keeps its old value.
            Dim loadResponse As ServerReplyContext
            loadResponse = Await LoadLinkedTablesAsync()
            If Not loadResponse.Success Then
                Return loadResponse
            End If

            Dim afterResponse As ServerReplyContext
            afterResponse = Await AfterGetItemAsync()
            If Not afterResponse.Success Then
                Return afterResponse
            End If

            ' Cleared only after every step succeeds, so freshly loaded data does not count as a
            ' user edit.
            Modified = False
        End If

        Return serverResponse.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Requires ItemModel to be set. The child collection gets its lookups and data-load state
    ''' before items are queried by the assignment key. A failure is shown to the user and returned.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' The Integer is tested as a Boolean, so the lowest bit decides. For example, mask 3 And 1
        ' gives 1 (True), and mask 2 And 1 gives 0 (False).
        If (Me.IncludeDependantsMask And 1) Then
            ' Load linked Simple picklist
            Await VisionAssignmentItemViewModelCollection.LoadLookupsAsync()

            Await VisionAssignmentItemViewModelCollection.InitialiseDataloadAsync()

            Using getResponse = Await VisionAssignmentItemViewModelCollection.GetItemsByVisionAssignmentAsync(VisionAssignment, False)
                If Not getResponse.Success Then
                    DisplayErrorMessage("Get child VisionAssignmentItem records", getResponse.ErrorContext, True, Nothing)
                    Return getResponse.ToServerReplyContext
                End If

                ' The reply is disposed by Using after its ModelList has been taken.
                ItemModel.VisionAssignmentItemModels = getResponse.ModelList
            End Using

        End If

        'Return success message
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Rebuilds the child collection from the child models already held on ItemModel, then
    ''' refreshes its list.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        If (Me.IncludeDependantsMask And 1) Then
            Await VisionAssignmentItemViewModelCollection.LoadDependantListAsync(ItemModel.VisionAssignmentItemModels)
            VisionAssignmentItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Default)
        End If

        'Return success message
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


#End Region

#End Region

End Class
