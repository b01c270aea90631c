' Provides the editable record-card view model for a single language record, whose fields are the
' language ID, a code of up to 5 characters and a description of up to 30. Each field getter reads
' the loaded ItemModel first, then the lookup view model, so a card can show values before the
' full record is fetched. Setters write into ItemModel and report the change through the base
' class's modification tracking. GetItem and GetLookupItem fill ItemModel and LKViewModel from
' LanguageProxy. Save pushes changes to the server, then the sync store, then the console's lookup
' list, and accepts the model's changes last.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.CoreFunctions

Public Class LanguageViewModel
    Inherits RecordCardBaseViewModel(Of LanguageModel)

#Region "VSEditor Properties"
    <VSEditor("tblLanguage", "Language")>
    Public Property Language As Guid
        Get
            ' In design mode a fixed value is returned so the designer never touches ItemModel or
            ' the lookup.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ItemModel wins over the lookup once a full record is loaded; with neither
                ' present the getter returns the Guid default.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Language
                ElseIf LKLanguageViewModel IsNot Nothing Then
                    Return LKLanguageViewModel.GetValue(Of Guid)("ID")
                End If
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' The setter assumes ItemModel is set. The old value is captured first because
            ' ChangePropertyValue may overwrite ItemModel.Language, and PropertyModified needs the
            ' prior value.
            Dim lOldValue = ItemModel.Language
            If ChangePropertyValue(ItemModel.Language, value, "Language") Then
                RaisePropertyChanged("Language")
            End If
            ' PropertyModified is called even when ChangePropertyValue reported no change; only
            ' the notification depends on the result.
            PropertyModified("Language", lOldValue, True)
        End Set
    End Property
    Public ReadOnly Property Language_Label() As String
        Get
            Dim result = ""
            ' UserGetLabelDsc fills result and returns True when user code supplies a label;
            ' otherwise the text service is asked, with "Language" as the default text.
            If Not UserGetLabelDsc("Language", result) Then
                result = EnsembleViewModel.GetTextString("Language", "Language")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Language_Visible() As Boolean
        Get
            ' Hide and Show from user code override everything; any value outside the three listed
            ' cases hides the field.
            Select Case UserCodeCheckVisibility("Language")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Language_ToolTip() As String
        Get
            ' In Visual Basic, a Nothing string compares equal to "", so a missing user tooltip
            ' also falls back to the default text.
            Dim result = UserDefinedToolTip("Language")
            If result = "" Then
                result = "Enter Language"
            End If
            Return result
        End Get
    End Property
    <VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)>
    Public Property LanguageCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LanguageCode Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LanguageCode
                ElseIf LKLanguageViewModel IsNot Nothing Then
                    Return LKLanguageViewModel.GetValue(Of String)("LanguageCode")
                End If
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely: the code is not changed and no modification is
            ' recorded.
            If value IsNot Nothing Then
                Dim lOldValue = ItemModel.LanguageCode
                ' Same capture-then-change order as the Language setter, so PropertyModified gets
                ' the code held before the edit.
                If ChangePropertyValue(ItemModel.LanguageCode, value, "LanguageCode") Then
                    RaisePropertyChanged("LanguageCode")
                End If
                PropertyModified("LanguageCode", lOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LanguageCode_Label() As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("LanguageCode", result) Then
                result = EnsembleViewModel.GetTextString("LanguageCode", "Language Code")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property LanguageCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LanguageCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Browse Then
                        ' In Browse mode an empty code hides the field; because Nothing equals ""
                        ' in Visual Basic, a record with no code at all is hidden too, while in
                        ' edit modes the field always shows.
                        If LanguageCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LanguageCode_ToolTip() As String
        Get
            Dim result = UserDefinedToolTip("LanguageCode")
            If result = "" Then
                result = "Enter LanguageCode"
            End If
            Return result
        End Get
    End Property
    <VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)>
    Public Property LanguageDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LanguageDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LanguageDsc
                ElseIf LKLanguageViewModel IsNot Nothing Then
                    Return LKLanguageViewModel.GetValue(Of String)("LanguageDsc")
                End If
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with LanguageCode, Nothing is dropped so bindings that push Nothing cannot blank
            ' the description.
            If value IsNot Nothing Then
                Dim lOldValue = ItemModel.LanguageDsc
                If ChangePropertyValue(ItemModel.LanguageDsc, value, "LanguageDsc") Then
                    RaisePropertyChanged("LanguageDsc")
                End If
                PropertyModified("LanguageDsc", lOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LanguageDsc_Label() As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("LanguageDsc", result) Then
                ' The default label text here is "Language", the same as the ID field's default,
                ' so the two differ only if the text service or user code supplies distinct
                ' labels.
                result = EnsembleViewModel.GetTextString("LanguageDsc", "Language")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property LanguageDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LanguageDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Example: in Browse mode with LanguageDsc Nothing or "", UseDefault
                        ' yields False and the description row is hidden.
                        If LanguageDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LanguageDsc_ToolTip() As String
        Get
            Dim result = UserDefinedToolTip("LanguageDsc")
            If result = "" Then
                result = "Enter LanguageDsc"
            End If
            Return result
        End Get
    End Property
#End Region

#Region "Display Properties"
    ''' <summary>
    ''' Assigning to AbbrvDsc inside its own Get sets the getter's return value in Visual Basic; it
    ''' does not recurse.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                AbbrvDsc = "AB"
            Else
                ' Fallback order: a user abbreviation from GetAbbrv, then the lookup's AbbrvDsc,
                ' and only without a lookup one derived from DisplayName.
                Dim result = GetAbbrv()

                If result = "" Then
                    If LKViewModel Is Nothing Then
                        result = GetAbbreviation(DisplayName)
                    Else
                        result = LKViewModel.AbbrvDsc
                    End If
                End If

                AbbrvDsc = result
            End If
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' User code can supply a display name through GetDisplayName; the lookup's DisplayName
            ' is used next, and the language code last.
            Dim result = GetDisplayName()

            If result = "" Then
                If LKViewModel Is Nothing Then
                    ' IIf evaluates both arguments, but reading LanguageCode has no side effects,
                    ' so the Nothing check only turns Nothing into "".
                    result = IIf(LanguageCode Is Nothing, "", LanguageCode)
                    If result = "" AndAlso ItemModel IsNot Nothing Then
                        ' Example: a new record with no code entered yet shows "Adding New
                        ' Record"; an existing record with an empty code shows "".
                        If ItemModel.IsAdded Then
                            result = "Adding New Record"
                        End If
                    End If
                Else
                    result = LKViewModel.DisplayName
                End If
            End If

            DisplayName = result
        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get
            ' UserGetFormWidth is called twice; any positive value overrides the default width, so
            ' a result of 0 or less yields 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth: a positive user height wins, otherwise 320.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 320
            End If
        End Get
    End Property
#End Region

#Region "Overridden Pupil Specifc Properties and Methods"
    Private Property vmLK As ObservableCollection(Of ILKLanguageViewModel)
    ''' <summary>
    ''' Exposes the base LKViewModel as the language-specific type so the field getters can read
    ''' lookup columns by name with GetValue.
    ''' </summary>
    Public ReadOnly Property LKLanguageViewModel As LKLanguageViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    Sub New()
        MyBase.New()
    End Sub
    Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel,
            Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Without an explicit ViewModel, the parent record card also serves as the parent view
        ' model.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub
    ''' <summary>
    ''' No lookup values are applied, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim result = True

        Return result
    End Function
    Protected Overrides Sub ClearDependencyLists()

    End Sub
    ''' <summary>
    ''' Does nothing here, but GetItem calls it right after ItemModel is replaced, so any
    ''' linked-table loading added here runs on each fresh load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the Language setter, so it needs ItemModel to be set and it records a
        ' modification like a user edit.
        Language = ID
    End Sub
    'DesignMode support
    Public Shared ReadOnly Property LanguageViewModel_DesignMode As LanguageViewModel
        Get
            ' Each access builds a new instance with an empty model and an empty lookup, so
            ' designer bindings resolve against non-null objects.
            Dim vm As New LanguageViewModel()
            vm.ItemModel = New LanguageModel
            vm.LKViewModel = New LKLanguageViewModel With {.LKLanguageModel = New LKLanguageModel}
            Return vm
        End Get
    End Property
#End Region

#Region "Get"
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequired returns False, nothing is fetched and an empty ServerReplyContext is
        ' returned.
        If UpdateRequired() Then
            LookupsLoaded = Await LoadLookups()

            BeforeGetItem()

            Dim mp As New LanguageProxy
            ' BeforeGetItem runs after lookups are loaded and before the server call; AfterGetItem
            ' runs only after a model has been assigned.
            Dim mReply As ServerModelReplyContext(Of LanguageModel) = Await mp.GetLanguageAsync(ID, False)
            If mReply.Success Then
                ' The server can report success with no model; that case is turned into a failure
                ' with a not-found message, and ItemModel keeps its previous value.
                If mReply.Model Is Nothing Then
                    mReply.ResultInformation = ""
                    mReply.Success = False
                    mReply.ErrorContext = New ErrorContext($"Language with ID {ID} not found", "", "")
                    Return mReply.ToServerReplyContext
                End If

                ItemModel = mReply.Model
                LoadLinkedTables()

                AfterGetItem()

                ' An empty property name tells INotifyPropertyChanged listeners that every
                ' property changed, so all bindings refresh at once.
                RaisePropertyChanged("")
                ' Cleared after the notifications so the reload itself does not leave the card
                ' marked as modified.
                Modified = False
            End If

            Return mReply.ToServerReplyContext
        End If
        Return New ServerReplyContext
    End Function
#End Region

#Region "Lookup Item"
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Fetches only when no lookup is attached yet; otherwise an empty reply is returned and
        ' the existing lookup is kept.
        If LKViewModel Is Nothing Then
            ' The Using block disposes the proxy after the call, including on the early Return
            ' inside it.
            Using mpur As New LanguageProxy
                Dim mReply As ServerLKModelReplyContext(Of LKLanguageModel) = Await mpur.LanguageLookupItemAsync(ID, False)

                If mReply.Success Then
                    LKViewModel = New LKLanguageViewModel With {.LKLanguageModel = mReply.Model}
                    ' Lookups are loaded only after the lookup item arrives successfully; a failed
                    ' reply is still returned to the caller.
                    Await LoadLookups()
                End If

                Return mReply
            End Using
        End If
        Return New ServerReplyContext
    End Function

#End Region

#Region "Update"

#Region "Save Model to Server"
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Every step below reuses mReply, so the caller gets the reply of whichever step ran last,
        ' whether OKToSave, the user hooks or the server update.
        Dim mReply As ServerReplyContext = OKToSave()

        If mReply.Success Then
            StartScreenUpdate($"Updating {DisplayName}", 0)
            mReply = Await BeforeUpdateUserCode()

            If mReply.Success Then

                'Update Model
                Dim mpur As New LanguageProxy

                ' A server round trip happens only when the model has a pending add, change or
                ' delete; otherwise the reply from BeforeUpdateUserCode is returned.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages and UpdateProgress both grow by one per server update and drive
                    ' the progress display started by StartScreenUpdate.
                    UpdateStages += 1

                    mReply = Await mpur.UpdateLanguageAsync(ItemModel, False)

                    UpdateProgress += 1

                    If mReply.Success Then
                        Dim mList As LKLanguageViewModelCollection = Nothing
                        ' The console's list is used only when it currently holds language
                        ' lookups; otherwise mList stays Nothing and no list is updated.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKLanguageViewModelCollection Then
                            mList = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        mReply = Await AfterUpdateUserCode()

                        If mReply.Success Then
                            ' Modified is cleared only after AfterUpdateUserCode succeeds, so a
                            ' failing user hook leaves the card dirty.
                            Modified = False

                            'update any local viewmodel data
                            Await UpdateLKData(mpur, mList)

                            If mList IsNot Nothing Then
                                mList.RefreshLookupList()
                            End If

                            'The top leve refresh item should pick up the LKViewModel
                            RaisePropertyChanged("LKViewModel")

                            ' Runs after UpdateLKData, which branches on the model's WasAdded,
                            ' WasModified and WasDeleted state.
                            ItemModel.AcceptAllChanges()

                        End If
                    End If
                End If
            End If
            ' Reached whenever OKToSave passed, even if a later step failed, so every
            ' StartScreenUpdate is paired with an end.
            EndScreenUpdate()
        End If
        Return mReply
    End Function

    Public Async Function UpdateLKData(LanguageProxy As Tortenix.DataProxy.LanguageProxy, LKLanguageViewModelCollection As LKLanguageViewModelCollection) As Task
        ' Changes are first written to the local sync store; the lookup list is touched only when
        ' a collection was passed in.
        If ItemModel.WasAddedOrModified Then
            Dim mLanguageSyncModel As syncLanguageModel = New syncLanguageModel
            With mLanguageSyncModel
                .Language = Language
                .LanguageCode = LanguageCode
                .LanguageDsc = LanguageDsc
                .Archive = Archive
            End With
            Await LanguageProxy.UpdateLanguageToSyncAsync(True, mLanguageSyncModel, False)
            If LKLanguageViewModelCollection Is Nothing Then Exit Function
            ' The lookup row is fetched again from the server so the list shows server-computed
            ' columns, not only the three edited fields.
            Dim serverLKModelReplyContext1 As ServerLKModelReplyContext(Of LKLanguageModel) = Await LanguageProxy.LanguageLookupItemAsync(Language, False)
            If serverLKModelReplyContext1.Success AndAlso serverLKModelReplyContext1.Model IsNot Nothing Then
                Dim lKLanguageModel As LKLanguageModel = serverLKModelReplyContext1.Model
                ' Example: a new record appends one lookup view model to vmLK; an edited one
                ' replaces the model of the entry whose ID equals Language, and nothing happens if
                ' no entry matches.
                If ItemModel.WasAdded Then
                    If LKLanguageViewModelCollection.vmLK IsNot Nothing Then
                        LKLanguageViewModelCollection.vmLK.Add(New LKLanguageViewModel With {.LKLanguageModel = lKLanguageModel})
                    End If
                Else
                    Dim lKLanguageViewModel As LKLanguageViewModel = LKLanguageViewModelCollection.vmLK.Where(Function(lk) lk.ID = Language).FirstOrDefault
                    If lKLanguageViewModel IsNot Nothing Then lKLanguageViewModel.LKLanguageModel = lKLanguageModel
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim targetViewModel As LKLanguageViewModel = Nothing
            If LKLanguageViewModelCollection IsNot Nothing Then
                ' The deleted record's entry is removed from the list before the delete is sent to
                ' the sync store.
                targetViewModel = LKLanguageViewModelCollection.vmLK.Where(Function(lk) lk.ID = Language).FirstOrDefault
                Dim targetModel As LKLanguageModel = targetViewModel.LKLanguageModel
                LKLanguageViewModelCollection.vmLK.Remove(targetViewModel)
            End If
            Await LanguageProxy.DeleteLanguageToSyncAsync(True, Language, False)
        End If
    End Function

    ''' <summary>
    ''' Does the same sync-store update as the overload above without touching any lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(LanguageProxy As Tortenix.DataProxy.LanguageProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim mLanguageSyncModel As syncLanguageModel = New syncLanguageModel
            With mLanguageSyncModel
                .Language = Language
                .LanguageCode = LanguageCode
                .LanguageDsc = LanguageDsc
                .Archive = Archive
            End With
            Await LanguageProxy.UpdateLanguageToSyncAsync(True, mLanguageSyncModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await LanguageProxy.DeleteLanguageToSyncAsync(True, Language, False)
        End If
    End Function

#End Region

#End Region

#Region "Load Lookups"
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to fetch, so the flag is set and an already-completed task
        ' returning True is awaited.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
