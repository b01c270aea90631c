' Wraps an ActivityCategoryModel record for a form. Each field has a value property plus label,
' visibility and tooltip properties, and user code can override each of these. Values are read
' from the loaded item model first and otherwise from the linked lookup view model, while setters
' write only to the item model and report the change. GetItemAsync loads the record through
' ActivityCategoryProxy, runs the linked-table load and after-load hooks, and only then resets
' Modified. SaveDataAsync runs the before-hooks and sends the model to the proxy. It then copies
' the added, modified or deleted record into the lookup data and refreshes the shared lookup
' collection before the after-process hook.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ActivityCategoryViewModel
    Inherits RecordCardBaseViewModel(Of ActivityCategoryModel)


    ''' <summary>
    ''' The VSEditor attribute ties the property to the tblActivityCategory column of the same name;
    ''' this value is the record key, since SetRecordID writes the ID through it.
    ''' </summary>
    <VSEditor("tblActivityCategory", "ActivityCategory")>
    Public Property ActivityCategory As Guid
        Get
            ' Returns the key value from the linked LK model or item model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The item model takes priority, so once GetItemAsync has loaded a record the lookup
            ' view model's "ID" value is ignored even when both exist.
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityCategory
            If LKActivityCategoryViewModel IsNot Nothing Then Return LKActivityCategoryViewModel.GetValue(Of Guid)("ID")
            ' Reached only when neither the item model nor a lookup view model is present.
            Return nothing
        End Get
        Set(ByVal Value As Guid)
            ' Without a loaded item model there is nowhere to store the value, so the assignment
            ' is silently dropped, including calls from SetRecordID made before loading.
            If ItemModel Is Nothing Then Exit Property
            Dim PrevGuid = ItemModel.ActivityCategory
            ' ChangePropertyValue receives the model field by reference; the change notification
            ' is raised only when it reports a change, whereas PropertyModified below runs on
            ' every assignment with the previous value.
            If ChangePropertyValue(ItemModel.ActivityCategory, Value, "ActivityCategory") Then RaisePropertyChanged("ActivityCategory")
            PropertyModified("ActivityCategory", PrevGuid, True)
        End Set
    End Property
    Public ReadOnly Property ActivityCategory_Label As String
        Get
            ' Gets the language string for the property from the Language Modules table, overriding the existing value
            Dim DsipName = ""
            ' UserGetLabelDsc fills DsipName by reference and returns True when a user-defined
            ' label exists; only otherwise is the language table consulted, with "Activity
            ' Category" as the fallback text.
            If Not UserGetLabelDsc("ActivityCategory", DsipName) Then
                DsipName = XperiosLanguage.GetLanguageString("ActivityCategory", "Activity Category")
            End If
            Return DsipName
        End Get
    End Property
    Public ReadOnly Property ActivityCategory_Visible() As Boolean
        Get
            ' User code decides first: Hide and Show are final, only Notspecified falls through to
            ' the view-mode defaults, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view mode is singled out here, so an unspecified key field is shown in
                    ' every mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityCategory_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityCategory")
            ' An empty user tooltip counts as none, so the language string replaces it.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityCategory_ToolTip", "Enter Activity Category")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps the description to its column and carries a MaxLength of 200 for its
    ''' editor.
    ''' </summary>
    <VSEditor("tblActivityCategory", "ActivityCategoryDsc", MaxLength:=200)>
    Public Property ActivityCategoryDsc As String
        Get
            ' Returns the key value from the linked LK model or item model.
            If Bootstrapper.IsDesignMode Then Return "(ActivityCategoryDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityCategoryDsc
            If LKActivityCategoryViewModel IsNot Nothing Then Return LKActivityCategoryViewModel.GetValue(Of String)("ActivityCategoryDsc")
            Return nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored rather than clearing the description, so this setter
            ' cannot reset it to Nothing; an empty string still goes through.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim PrevVal = ItemModel.ActivityCategoryDsc

            If ChangePropertyValue(ItemModel.ActivityCategoryDsc, Value, "ActivityCategoryDsc") Then RaisePropertyChanged("ActivityCategoryDsc")
            PropertyModified("ActivityCategoryDsc", PrevVal, True)
        End Set
    End Property
    Public ReadOnly Property ActivityCategoryDsc_Label As String
        Get
            ' Gets the language string for the property from the Language Modules table, overriding the existing value
            Dim DsipName = ""
            If Not UserGetLabelDsc("ActivityCategoryDsc", DsipName) Then
                DsipName = XperiosLanguage.GetLanguageString("ActivityCategoryDsc", "Activity Category")
            End If
            Return DsipName
        End Get
    End Property
    Public ReadOnly Property ActivityCategoryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In display mode an empty description hides the field; in Visual Basic both
                    ' "" and Nothing compare equal to "", so either returns False.
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewMode.DisplayMode
                            If ActivityCategoryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityCategoryDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityCategoryDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityCategoryDsc_ToolTip", "Enter Activity Category")
            End If
            Return ToolTip
        End Get
    End Property
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            ' GetAbbrv supplies any preset abbreviation; only when it is empty is the lookup view
            ' model's abbreviation used, or one derived from DisplayName when no lookup view model
            ' exists.
            Dim Abbreviation = GetAbbrv()
            If Abbreviation = "" Then
                If LKViewModel Is Nothing Then
                    Abbreviation = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbreviation = LKViewModel.AbbrvDsc
                End If
            End If

            Return Abbreviation
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Same layered fallback as AbbrvDsc: an explicit display name wins, then the lookup
            ' view model's name, then the description; an added record with no description yet
            ' shows "Adding New Record".
            Dim DsipName = GetDisplayName()
            If DsipName = "" Then
                If LKViewModel Is Nothing Then
                    DsipName = If(ActivityCategoryDsc Is Nothing, "", ActivityCategoryDsc)
                    If DsipName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then DsipName = "Adding New Record"
                Else
                    DsipName = LKViewModel.DisplayName
                End If
            End If

            Return DsipName
        End Get
    End Property
    ''' <summary>
    ''' Exposes the inherited LKViewModel as an LKActivityCategoryViewModel; the value getters read
    ''' through it when no item model is loaded.
    ''' </summary>
    Public ReadOnly Property LKActivityCategoryViewModel As LKActivityCategoryViewModel
        Get
            Return LKViewModel
        End Get
    End Property


    ''' <summary>
    ''' Set only by SetParentExtractViewModel, whose DirectCast throws InvalidCastException if the
    ''' passed view model is not an ActivityCategoryViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As ActivityCategoryViewModel


    ''' <summary>
    ''' Parameterless constructor for deserialisation
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The root view model, parent view model and complex flag are assigned before
    ''' InitialiseViewModel, so the base initialisation runs with them already in place.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Nothing is preselected from a lookup table for this record, so it reports success at once.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        'Insert values you wish to select from the lookup table
        Return True
    End Function
    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, ActivityCategoryViewModel)
    End Sub
    ''' <summary>
    ''' Clears the lists of child objects ready to update independently
    ''' Clear any list of dependants here so they will not automatically update when the parent object is updated
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ClearDependencyLists()
        'Beware of clearing any dependant collections that may initialise to create any dependant objects.
    End Sub
    ''' <summary>
    ''' Routed through the ActivityCategory setter, so it has no effect until an item model exists
    ''' and it marks the property modified just like a user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        Me.ActivityCategory = ID

    End Sub
    ''' <summary>
    ''' The ID is stored first because the parameterless overload loads whatever Me.ID holds.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Custom GetItem Loading.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' In this case a fresh ServerReplyContext is returned, and neither the proxy call nor any
        ' hook runs.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext 'The Item Model is in the process of being update further up the chain so do not need to update again
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        'Call event so that any set up can be done before loading
        Me.BeforeGetItem()
        'Load the Item object
        With Await New ActivityCategoryProxy(Me.UseMaster, False).GetActivityCategoryModelAsync(Me.ID)
            ' A successful call with no model means the ID matched no record; it is turned into a
            ' failure whose message names the ID, before ItemModel is touched.
            If .Success Then
                If .Model Is Nothing Then
                    .ResultInformation = ""
                    .Success = False
                    .ErrorContext = New ErrorContext(String.Format("ActivityCategory with ID {0} not found", Me.ID), "", "")
                    Return .ToServerReplyContext
                End If
                ' The model is assigned before the linked-table load and AfterGetItemAsync run so
                ' they can read it, and Modified is cleared last so that changes made by those
                ' steps do not count as edits.
                Me.ItemModel = .Model
                Await Me.LoadLinkedTablesAsync

                Await AfterGetItemAsync()

                Me.Modified = False 'Start Change Monitoring
            End If
            ' A failed proxy reply is passed through with ItemModel and Modified left as they
            ' were.
            Return .ToServerReplyContext
        End With
    End Function
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        Dim Reply As ServerLKModelReplyContext(Of LKActivityCategoryModel)

        ' The lookup record is fetched only once; when a lookup view model already exists, an
        ' empty reply is returned without calling the proxy.
        If Me.LKViewModel Is Nothing Then
            Using Proxy As New ActivityCategoryProxy(Me.UseMaster, False)
                Reply = Await Proxy.ActivityCategoryLookupItemAsync(Me.ID)
                ' On failure the reply is returned and LKViewModel stays Nothing, so a later call
                ' tries again.
                If Reply.Success Then
                    Me.LKViewModel = New LKActivityCategoryViewModel() With {.LKActivityCategoryModel = Reply.Model}
                    Await LoadLookUpsAsync()
                End If
                Return Reply
            End Using
        End If
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' This record has no dependent lists, so an empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        'Load values into List Dependencies

        Return Await Task.FromResult(New ServerReplyContext)

    End Function
    ''' <summary>
    ''' Hooks run in a fixed order: BeforeUpdateProcess, BeforeUpdate, the database update,
    ''' AfterUpdate, then AfterUpdateProcess. A failure at any step skips the later ones and its
    ''' reply is returned. If the model is unchanged, only the two process hooks run.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext
        Dim Proxy As ActivityCategoryProxy

        'Callout to User Code; if User Code returns false, exit with 'not successful'
        Reply = Await BeforeUpdateProcessUserCodeAsync()
        If Reply.Success = False Then Return Reply

        'Default to using readonly copy of ActivityCategoryProxy
        '******Create Proxy to Perform Updates
        Proxy = New ActivityCategoryProxy(Me.UseMaster, False)

        'If the Item Model is Added or Modified then update the record in the database
        If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
            Reply = Await BeforeUpdateUserCodeAsync()
            If Reply.Success = False Then Return Reply
            ' UpdateStages counts this record as one stage, and UpdateProgress advances after the
            ' proxy call whether or not the update succeeded.
            Me.UpdateStages += 1
            '***********Update the Database**********
            Reply = Await Proxy.UpdateActivityCategoryModelAsync(Me.ItemModel)
            Me.UpdateProgress += 1

            'If update completed successfully then call user code
            If Reply.Success Then
                Reply = Await AfterUpdateUserCodeAsync()
            End If
            If Reply.Success Then
                Me.Modified = False

                'Refresh lookups
                Dim LKActivityCategoryViewModelCollection As LKActivityCategoryViewModelCollection = Nothing
                ' The shared display container's lookup collection is used only if it holds
                ' activity categories; otherwise Nothing is passed, and UpdateLKDataAsync updates
                ' the stored lookup record without touching any on-screen list.
                If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKActivityCategoryViewModelCollection Then _
                        LKActivityCategoryViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKActivityCategoryViewModelCollection)
                Await Me.UpdateLKDataAsync(Proxy, LKActivityCategoryViewModelCollection)

                If LKActivityCategoryViewModelCollection IsNot Nothing Then LKActivityCategoryViewModelCollection.RefreshLookupList()
                Me.RaisePropertyChanged("LKViewModel")
                ' AcceptAllChanges comes last, after UpdateLKDataAsync has branched on the model's
                ' WasAddedOrModified, WasAdded and WasDeleted state.
                Me.ItemModel.AcceptAllChanges()
            End If
        End If

        If Reply.Success Then 'Dont Update if something else has failed upto this point
            Reply = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return Reply
    End Function
    Public Async Function UpdateLKDataAsync(ByVal ActivityCategoryProxy As ActivityCategoryProxy, ByVal LKActivityCategoryViewModelCollection As LKActivityCategoryViewModelCollection) As Task 'Called from RecordCardViewModel
        ' For an added or modified record, a lookup copy holding only the key, description and
        ' archive flag goes to the proxy. The on-screen list is then patched: a new record is
        ' appended and made current, and an edited one has its lookup model replaced in place.
        If Me.ItemModel.WasAddedOrModified Then
            'Insert Lookup Record and Refresh List
            Dim LookupItemModelToUpdate As New ActivityCategoryModel With {.ActivityCategory = Me.ActivityCategory, .ActivityCategoryDsc = Me.ActivityCategoryDsc}
            LookupItemModelToUpdate.Archive = Me.Archive 'Carry over any archive setting when inserting the new Look up record
            Await ActivityCategoryProxy.UpdateActivityCategoryToSyncAsync(True, LookupItemModelToUpdate)

            If LKActivityCategoryViewModelCollection IsNot Nothing Then
                Dim ReplyLKModel = Await ActivityCategoryProxy.ActivityCategoryLookupItemAsync(Me.ActivityCategory)
                If ReplyLKModel.Success AndAlso ReplyLKModel.Model IsNot Nothing Then
                    Dim LKModel = ReplyLKModel.Model
                    If Me.ItemModel.WasAdded Then
                        'Insert the Lookup
                        If LKActivityCategoryViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim NewLKViewModel As New LKActivityCategoryViewModel() With {.LKActivityCategoryModel = LKModel}
                        LKActivityCategoryViewModelCollection.VMLK.Add(NewLKViewModel)
                        Await LKActivityCategoryViewModelCollection.SetCurrentLKViewModelAsync(NewLKViewModel)

                    Else
                        If LKActivityCategoryViewModelCollection Is Nothing OrElse LKActivityCategoryViewModelCollection.VMLK Is Nothing Then Exit Function
                        'Update the Lookup
                        Dim LKViewModel As LKActivityCategoryViewModel = LKActivityCategoryViewModelCollection.VMLK.Where(Function(fs) fs.ID = Me.ActivityCategory).FirstOrDefault
                        If LKViewModel Is Nothing Then Exit Function
                        LKViewModel.LKActivityCategoryModel = LKModel
                    End If
                End If
            End If

        ElseIf Me.ItemModel.WasDeleted Then
            'Delete Lookup Record and Refresh List
            Dim LKViewModel As LKActivityCategoryViewModel = Nothing
            ' On delete, the list entry is removed before the stored lookup record is deleted. If
            ' the filtered list is then empty, the current lookup view model is cleared; otherwise
            ' the selection is set to -1.
            If LKActivityCategoryViewModelCollection IsNot Nothing Then
                LKViewModel = LKActivityCategoryViewModelCollection.VMLK.Where(Function(fs) fs.ID = Me.ActivityCategory).FirstOrDefault
                Dim DeletedLKModel As LKActivityCategoryModel = If(LKViewModel Is Nothing, Nothing, LKViewModel.LKActivityCategoryModel)
                LKActivityCategoryViewModelCollection.VMLK.Remove(LKViewModel)
                If LKActivityCategoryViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKActivityCategoryViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKActivityCategoryViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            Await ActivityCategoryProxy.DeleteActivityCategoryToSyncAsync(True, Me.ActivityCategory)
        End If
    End Function
    ''' <summary>
    ''' Does the same stored-lookup write or delete as the other overload but has no list to patch,
    ''' so the change only reaches the proxy.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ActivityCategoryProxy As ActivityCategoryProxy) As Task  'Called from ExtractViewModel
        If Me.ItemModel.WasAddedOrModified Then
            'Insert Lookup Record and Refresh List
            Dim LookupItemModelToUpdate As New ActivityCategoryModel With {.ActivityCategory = Me.ActivityCategory, .ActivityCategoryDsc = Me.ActivityCategoryDsc}
            LookupItemModelToUpdate.Archive = Me.Archive 'Carry over any archive setting when inserting the new Look up record
            Await ActivityCategoryProxy.UpdateActivityCategoryToSyncAsync(True, LookupItemModelToUpdate)
        ElseIf Me.ItemModel.WasDeleted Then
            'Delete Lookup Record and Refresh List
            Await ActivityCategoryProxy.DeleteActivityCategoryToSyncAsync(True, Me.ActivityCategory)
        End If
    End Function

    ''' <summary>
    ''' There is nothing to load, so LookupsLoaded is set and True is returned; GetItemAsync then
    ''' assigns that result to LookupsLoaded again.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
