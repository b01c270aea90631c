' Wraps one job role record for an editing card and keeps it in step with the server, a sync store
' and the shared lookup list. Properties read from the loaded ItemModel when there is one, fall
' back to the lighter lookup view model otherwise, and write only into ItemModel with change
' notification and modification tracking. GetItemAsync fetches the full record through
' JobRoleProxy, and GetLookupItemAsync fetches only the lookup form, once. SaveDataAsync wraps the
' proxy update in user-code hooks, then UpdateLKDataAsync mirrors the add, change or delete into
' the sync store and the lookup list. Labels, tooltips and visibility take user-defined overrides
' before language-file defaults.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports TortenixCoreEnums = Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel

Public Class JobRoleViewModel
    Inherits RecordCardBaseViewModel(Of JobRoleModel)

#Region " Properties "

    ''' <summary>
    ''' The record key. Reads prefer the full ItemModel, then the lookup model's "ID" field, and
    ''' otherwise return the Guid default.
    ''' </summary>
    <VSEditor("tblJobRole", "JobRole")>
    Public Property JobRole As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            '. Type could be changing or may have already changed.
            '. If our type has changed use lk.id otherwise JobRole.
            If ItemModel IsNot Nothing Then Return ItemModel.JobRole
            If LKJobRoleViewModel IsNot Nothing Then Return LKJobRoleViewModel.GetValue(Of Guid)("ID")

            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' Writes only act once ItemModel is loaded; before that the value is silently dropped,
            ' which also holds for SetRecordID.
            Dim originalValue As Guid
            If ItemModel IsNot Nothing Then
                ' The old value is taken before ChangePropertyValue runs, so PropertyModified gets
                ' the value from before the write.
                originalValue = ItemModel.JobRole

                If ChangePropertyValue(ItemModel.JobRole, value, "JobRole") Then
                    RaisePropertyChanged("JobRole")
                End If

                ' Runs whether or not ChangePropertyValue reported a change, so even a same-value
                ' write is passed on to modification tracking.
                PropertyModified(Of Guid)("JobRole", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property JobRole_Label As String
        Get
            Dim l_Label As String = ""

            ' UserGetLabelDsc fills l_Label through its second argument and returns False when no
            ' user label exists. In that case the language string keyed "JobRole" is used, with
            ' "Job Role" as its default.
            If Not UserGetLabelDsc("JobRole", l_Label) Then
                l_Label = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property JobRole_Visible() As Boolean
        Get
            ' Hide gives False, Show gives True and Notspecified gives True in every ViewMode,
            ' because the inner Select has only an empty Case Else. Any other enum value reaches
            ' the final Return False.
            Select Case UserCodeCheckVisibility("JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property JobRole_ToolTip() As String
        Get
            ' An empty result from UserDefinedToolTip means there is no user override, so the
            ' language default is used.
            Dim l_ToolTip As String = UserDefinedToolTip("JobRole")

            If l_ToolTip = "" Then
                l_ToolTip = XperiosLanguage.GetLanguageString("JobRole_ToolTip", "Enter Job Role")
            End If

            Return l_ToolTip
        End Get
    End Property

    '. tblJobRole.JobRoleDsc A 100.
    <VSEditor("tblJobRole", "JobRoleDsc", MaxLength:=100)>
    Public Property JobRoleDsc As String
        Get
            ' Design surfaces get a fixed placeholder so layouts show text without a loaded
            ' record.
            If Bootstrapper.IsDesignMode Then Return "(JobRoleDsc Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.JobRoleDsc
            If LKJobRoleViewModel IsNot Nothing Then Return LKJobRoleViewModel.GetValue(Of String)("JobRoleDsc")

            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim originalValue As String
            ' Nothing is ignored, so binding cannot set the description to Nothing. An empty
            ' string still gets through and is tracked like any other value.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    originalValue = ItemModel.JobRoleDsc

                    If ChangePropertyValue(ItemModel.JobRoleDsc, value, "JobRoleDsc") Then
                        RaisePropertyChanged("JobRoleDsc")
                    End If

                    PropertyModified(Of String)("JobRoleDsc", originalValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property JobRoleDsc_Label As String
        Get
            Dim l_Label As String = ""

            If Not UserGetLabelDsc("JobRoleDsc", l_Label) Then
                l_Label = XperiosLanguage.GetLanguageString("JobRoleDsc", "Job Role")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_Visible() As Boolean
        Get
            ' Same precedence as JobRole_Visible: user code first, then ViewMode when nothing is
            ' specified.
            Select Case UserCodeCheckVisibility("JobRoleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty description hides the field. VB's "=" treats
                            ' Nothing as equal to "", so a missing description hides it as well.
                            ' Edit and other modes always show it.
                            If JobRoleDsc = "" Then Return False Else Return True

                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_ToolTip() As String
        Get
            Dim l_ToolTip As String = UserDefinedToolTip("JobRoleDsc")

            If l_ToolTip = "" Then
                l_ToolTip = XperiosLanguage.GetLanguageString("JobRoleDsc_ToolTip", "Enter Job Role")
            End If

            Return l_ToolTip
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"

            ' GetAbbrv takes precedence. Only when it returns empty does the lookup's AbbrvDsc
            ' apply, or, with no lookup loaded, an abbreviation computed from DisplayName.
            Dim l_AbbrvDsc = GetAbbrv()

            If l_AbbrvDsc = "" Then
                If LKViewModel Is Nothing Then
                    l_AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    l_AbbrvDsc = LKViewModel.AbbrvDsc
                End If
            End If

            Return l_AbbrvDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The order is GetDisplayName, then the lookup's DisplayName, then the description.
            ' For example, a new record whose description is still blank shows "Adding New
            ' Record".
            Dim l_DisplayName = GetDisplayName

            If l_DisplayName = "" Then
                If LKViewModel Is Nothing Then
                    l_DisplayName = If(JobRoleDsc Is Nothing, "", JobRoleDsc)

                    '. If the Primary value is null but we are Adding a record.
                    If l_DisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        l_DisplayName = "Adding New Record"
                    End If
                Else
                    l_DisplayName = LKViewModel.DisplayName
                End If
            End If

            Return l_DisplayName
        End Get
    End Property

    Public ReadOnly Property LKJobRoleViewModel As LKJobRoleViewModel
        Get
            ' Exposes the base LKViewModel under its job-role type. JobRole, JobRoleDsc and the
            ' save logic read lookup fields through it.
            Return LKViewModel
        End Get
    End Property

    Private Property ParentExtractViewModel As JobRoleViewModel

#End Region

#Region " New "

    Public Sub New()

    End Sub

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        ' The root, parent and complex flag are all set before InitialiseViewModel, so
        ' initialisation can rely on them.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

#End Region

#Region " Setup "

    Protected Overrides Function SetLookupValues() As Boolean
        ' Job roles have no lookup values to prepare, so this always reports success.
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Stores the parent extract view model passed in by the caller.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' There are no dependency lists to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        '. Called by the Sub Class.
        JobRole = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Sets the ID first, because the overload below fetches by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports no update is needed, a fresh reply is returned and no
        ' fetch is made.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        '. If the lookups have not been loaded yet, then load the lookups.
        LookupsLoaded = Await LoadLookupsAsync()

        ' The BeforeGetItem hook runs after lookups load and before the server fetch.
        BeforeGetItem()

        Dim l_Proxy = New JobRoleProxy(UseMaster)
        Dim l_SMRC = Await l_Proxy.GetJobRoleModelAsync(ID)
        If l_SMRC.Success Then
            ' A successful call that returns no model is turned into a failure reply with a
            ' not-found message that carries the ID.
            If l_SMRC.Model Is Nothing Then
                '. This record no longer exists. It may have been deleted.
                l_SMRC.ResultInformation = ""
                l_SMRC.Success = False
                l_SMRC.ErrorContext = New ErrorContext(String.Format("JobRole with ID {0} not found", ID))
                Return l_SMRC.ToServerReplyContext
            End If

            ' ItemModel is assigned before the linked tables and AfterGetItemAsync run, so they
            ' work on the new record.
            ItemModel = l_SMRC.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Cleared last so that property writes made while loading do not leave the record
            ' marked as modified.
            Modified = False
        End If

        Return l_SMRC.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup is fetched at most once. Once LKViewModel is set, later calls return a fresh
        ' reply without using the proxy.
        If LKViewModel Is Nothing Then
            Using l_Proxy = New JobRoleProxy(UseMaster)
                Dim l_LKReply = Await l_Proxy.JobRoleLookupItemAsync(ID)
                If l_LKReply.Success Then
                    ' Lookups are reloaded only when the lookup fetch succeeds. A failed reply is
                    ' returned to the caller unchanged.
                    LKViewModel = New LKJobRoleViewModel With {.LKJobRoleModel = l_LKReply.Model}
                    Await LoadLookupsAsync()
                End If

                Return l_LKReply
            End Using
        End If

        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Job roles have no linked tables, so this completes at once with a fresh reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim l_SSRC As ServerReplyContext

        ' Each stage runs only if the one before it succeeded, and the first failing reply is the
        ' one returned.
        l_SSRC = Await BeforeUpdateProcessUserCodeAsync()

        If l_SSRC.Success Then
            Dim l_Proxy = New JobRoleProxy(UseMaster)
            ' An unchanged record skips the proxy and the lookup work but still reaches
            ' AfterUpdateProcessUserCodeAsync.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                l_SSRC = Await BeforeUpdateUserCodeAsync()
                If l_SSRC.Success Then
                    ' UpdateStages is raised before the server call and UpdateProgress after it,
                    ' so the pair tracks this update's progress.
                    UpdateStages += 1
                    l_SSRC = Await l_Proxy.UpdateJobRoleModelAsync(ItemModel)
                    UpdateProgress += 1
                    If l_SSRC.Success Then
                        l_SSRC = Await AfterUpdateUserCodeAsync()
                        If l_SSRC.Success Then
                            Modified = False

                            Dim l_LookupList As LKJobRoleViewModelCollection = Nothing

                            ' The shared lookup list is used only when the display container holds
                            ' a LKJobRoleViewModelCollection. Otherwise TryCast yields Nothing and
                            ' only the sync store is updated.
                            If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection _
                                IsNot Nothing Then
                                l_LookupList = _
                                TryCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection,
                                    LKJobRoleViewModelCollection)
                            End If

                            Await UpdateLKDataAsync(l_Proxy, l_LookupList)

                            If l_LookupList IsNot Nothing Then l_LookupList.RefreshLookupList()

                            RaisePropertyChanged("LKViewModel")
                            ' Accepting changes comes after UpdateLKDataAsync, so that method
                            ' still sees whether the record was added, modified or deleted.
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If

            If l_SSRC.Success Then l_SSRC = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return l_SSRC
    End Function

    Public Async Function UpdateLKDataAsync(ByVal JobRoleProxy As JobRoleProxy, ByVal LKJobRoleViewModelCollection As LKJobRoleViewModelCollection) As Task
        ' For an add or change, the key, description and Archive are copied into a new model and
        ' written to the sync store. The lookup item is then re-fetched by key so the list gets
        ' server-side values.
        If ItemModel.WasAddedOrModified Then
            Await JobRoleProxy.UpdateJobRoleToSyncAsync(True, New JobRoleModel With {.JobRole = JobRole, .JobRoleDsc = JobRoleDsc, .Archive = Archive
                                                                })

            If LKJobRoleViewModelCollection IsNot Nothing Then
                '. If this record has just been added then we know what ID to look for otherwise we need
                '. to find it based on the ID of the main record.

                Dim l_Reply = Await JobRoleProxy.JobRoleLookupItemAsync(JobRole)

                If l_Reply.Success AndAlso l_Reply.Model IsNot Nothing Then

                    Dim l_LKJobRoleModel = l_Reply.Model

                    ' A new record gets a new lookup entry, which is also made current. An
                    ' existing record's matching entry, found by JobRole, has its model replaced
                    ' in place.
                    If ItemModel.WasAdded Then

                        If LKJobRoleViewModelCollection.VMLK IsNot Nothing Then
                            Dim l_LK As New LKJobRoleViewModel With {.LKJobRoleModel = l_LKJobRoleModel}
                            LKJobRoleViewModelCollection.VMLK.Add(l_LK)
                            Await LKJobRoleViewModelCollection.SetCurrentLKViewModelAsync(l_LK)
                        End If

                    Else
                        If LKJobRoleViewModelCollection IsNot Nothing AndAlso LKJobRoleViewModelCollection.VMLK IsNot Nothing Then
                            Dim l_LK = LKJobRoleViewModelCollection.VMLK.Where(
                                Function(l_lkvm) l_lkvm.LKJobRoleModel.JobRole = JobRole).FirstOrDefault
                            If l_LK IsNot Nothing Then
                                l_LK.LKJobRoleModel = l_LKJobRoleModel
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            '. Find this record in the Lookuplist and update the Lookuplist and the LKModel.

            Dim l_LKJobRoleViewModel As LKJobRoleViewModel = Nothing

            If LKJobRoleViewModelCollection IsNot Nothing Then
                ' For a delete, the matching lookup entry is removed first, then the current
                ' selection is adjusted, and the sync-store delete comes last.
                l_LKJobRoleViewModel = LKJobRoleViewModelCollection.VMLK.Where(
                    Function(l_lkvm) l_lkvm.LKJobRoleModel.JobRole = JobRole).FirstOrDefault

                If l_LKJobRoleViewModel IsNot Nothing Then
                    Dim l_JobRoleModel = l_LKJobRoleViewModel.LKJobRoleModel

                    '. Remove this record from the lookstlist.
                    LKJobRoleViewModelCollection.VMLK.Remove(l_LKJobRoleViewModel)
                End If

                ' After removal, an empty filtered list clears the current lookup. Otherwise -1 is
                ' passed to SetSelectedAsync.
                If LKJobRoleViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKJobRoleViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKJobRoleViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            Await JobRoleProxy.DeleteJobRoleToSyncAsync(True, JobRole
                        )
        End If
    End Function

    ''' <summary>
    ''' Same sync-store update as the overload above, for callers that have no lookup list to keep
    ''' in step.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal JobRoleProxy As JobRoleProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Await JobRoleProxy.UpdateJobRoleToSyncAsync(True, New JobRoleModel With {.JobRole = JobRole, .JobRoleDsc = JobRoleDsc, .Archive = Archive
                                                                    })

        ElseIf ItemModel.WasDeleted Then
            Await JobRoleProxy.DeleteJobRoleToSyncAsync(True, JobRole
                        )
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There is nothing to load, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
