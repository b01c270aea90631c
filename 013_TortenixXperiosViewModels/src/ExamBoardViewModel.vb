' Presents one exam board record for display and editing, with its grades and centres held as two
' child view-model collections. Field reads fall back from the design-time placeholder to the
' loaded ItemModel, then to the lookup row, and writes reach the model only once it is loaded.
' GetItemAsync fetches the model through ExamBoardProxy and then fills the child collections
' chosen by IncludeDependantsMask. SaveDataAsync sends the record, then syncs the client lookup
' list and each child's lookup data, and accepts changes last. Toolbar buttons and
' ProcessCommandAsync add grades, and remove them or archive them, while in edit mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Helpers
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.TortenixCoreEnums

Public Class ExamBoardViewModel
    Inherits RecordCardBaseViewModel(Of ExamBoardModel)

#Region "Properties"

    'Table Field Properties
    <VSEditor("tblExamBoard", "ExamBoard")>
    Public Property ExamBoard As Guid
        Get
            ' Values are resolved in order: the design-time placeholder, then the loaded
            ' ItemModel, then the lookup row's "ExamBoard" value, and Guid.Empty when neither
            ' model is present.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamBoard
            ElseIf LKExamBoardViewModel IsNot Nothing Then
                Return LKExamBoardViewModel.GetValue(Of Guid)(NameOf(ItemModel.ExamBoard))
            Else
                Return System.Guid.Empty
            End If
        End Get
        Set(ByVal value As Guid)
            ' Writes are dropped while no ItemModel is loaded, so a view backed only by the lookup
            ' row cannot be edited through this setter.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ExamBoard
                If ChangePropertyValue(ItemModel.ExamBoard, value, NameOf(ItemModel.ExamBoard)) Then 'raises a property changed event
                    RaisePropertyChanged(NameOf(ExamBoard))
                End If
                ' PropertyModified runs with the old value even when ChangePropertyValue reports
                ' no change, so re-assigning the same value still reaches it.
                PropertyModified(NameOf(ExamBoard), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim UseLabel As String = ""
            ' A user-defined label wins, and the language string with the "Exam Board" default is
            ' used only when UserGetLabelDsc returns False.
            If Not UserGetLabelDsc(NameOf(ExamBoard), UseLabel) Then
                UseLabel = XperiosLanguage.GetLanguageString(NameOf(ExamBoard), "Exam Board")
            End If
            Return UseLabel
        End Get
    End Property
    Public ReadOnly Property ExamBoard_Visible() As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True, and any other enum
            ' value is treated as hidden.
            Select Case UserCodeCheckVisibility(NameOf(ExamBoard))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoard_ToolTip As String
        Get
            ' An empty user tooltip falls back to the language key "ExamBoard_ToolTip", with
            ' "Enter Exam Board" as its default text.
            Dim UseToolTip As String = UserDefinedToolTip(NameOf(ExamBoard))
            If UseToolTip = "" Then
                UseToolTip = XperiosLanguage.GetLanguageString("ExamBoard" & "_ToolTip", "Enter Exam Board")
            End If
            Return UseToolTip
        End Get
    End Property

    ''' <summary>
    ''' maxLength 50 is declared for the editor on this field; the setter below does not check the
    ''' length itself.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", maxLength:=50)>
    Public Property ExamBoardName As String
        Get
            ' Follows the same fallback order as ExamBoard, but returns Nothing rather than an
            ' empty value when no model or lookup row exists.
            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamBoardName
            ElseIf LKExamBoardViewModel IsNot Nothing Then
                Return LKExamBoardViewModel.GetValue(Of String)(NameOf(ItemModel.ExamBoardName))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored along with the no-model case, so the name cannot be
            ' cleared to Nothing through this setter, only to an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ExamBoardName
                If ChangePropertyValue(ItemModel.ExamBoardName, value, NameOf(ItemModel.ExamBoardName)) Then 'raises a property changed event
                    RaisePropertyChanged(NameOf(ExamBoardName))
                End If
                PropertyModified(NameOf(ExamBoardName), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamBoardName_Label As String
        Get
            Dim UseLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ExamBoardName), UseLabel) Then
                UseLabel = XperiosLanguage.GetLanguageString(NameOf(ExamBoardName), "Exam Board Name")
            End If
            Return UseLabel
        End Get
    End Property
    Public ReadOnly Property ExamBoardName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ExamBoardName))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In read-only view mode an unspecified rule hides the field when the name is
                    ' blank; in VB a Nothing string compares equal to "", so a missing name is
                    ' hidden too.
                    If ViewMode = ViewModeEnum.ViewMode Then 'Viewing only, only display if value has a value
                        If ExamBoardName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoardName_ToolTip As String
        Get
            ' Uses the same user-tooltip-then-language fallback as ExamBoard_ToolTip, keyed
            ' "ExamBoardName_ToolTip".
            Dim UseToolTip As String = UserDefinedToolTip(NameOf(ExamBoardName))
            If UseToolTip = "" Then
                UseToolTip = XperiosLanguage.GetLanguageString("ExamBoardName" & "_ToolTip", "Enter Exam Board Name")
            End If
            Return UseToolTip
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            ' A stored abbreviation from GetAbbrv is used first; if it is empty, one is derived
            ' from DisplayName when there is no lookup row, otherwise the lookup row's own
            ' AbbrvDsc is used.
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim UseAbbrvDsc As String = GetAbbrv()
            If UseAbbrvDsc = "" Then
                If LKViewModel Is Nothing Then
                    UseAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    UseAbbrvDsc = LKViewModel.AbbrvDsc
                End If
            End If
            Return UseAbbrvDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes priority. Without a lookup row the name is used, with Nothing
            ' turned into "". For example, a new record with no name yet shows "Adding New
            ' Record", while an existing record with no name shows "". With a lookup row, its
            ' DisplayName is used instead.
            Dim UseDisplayName As String = GetDisplayName()
            If UseDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    UseDisplayName = If(ExamBoardName Is Nothing, "", ExamBoardName)
                    If UseDisplayName = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then
                                UseDisplayName = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    UseDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return UseDisplayName
        End Get
    End Property

    'collections
    Public Property ExamBoardCentreViewModelCollection As ExamBoardCentreViewModelCollection
    ''' <summary>
    ''' The current grade or centre is held by the child collection itself, so these properties need
    ''' DefineDependantViewModels to have created the collections before they are read or set.
    ''' </summary>
    Public Property CurrentExamBoardCentreViewModel As ExamBoardCentreViewModel
        Get
            Return ExamBoardCentreViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As ExamBoardCentreViewModel)
            ' ChangePropertyValue gets an empty property name, and the change is announced under
            ' this property's own name instead.
            If ChangePropertyValue(ExamBoardCentreViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentExamBoardCentreViewModel))
            End If
        End Set
    End Property
    Public Property ExamBoardGradeViewModelCollection As ExamBoardGradeViewModelCollection
    Public Property CurrentExamBoardGradeViewModel As ExamBoardGradeViewModel
        Get
            Return ExamBoardGradeViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As ExamBoardGradeViewModel)
            If ChangePropertyValue(ExamBoardGradeViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentExamBoardGradeViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Casts the base LKViewModel, so it is Nothing whenever no lookup row is attached, which the
    ''' property getters above check for.
    ''' </summary>
    Public ReadOnly Property LKExamBoardViewModel() As LKExamBoardViewModel
        Get
            Return CType(LKViewModel, LKExamBoardViewModel)
        End Get
    End Property

    Private Property ParentExtractViewModel As ExamBoardViewModel
#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()
    End Sub

    'Default constructor
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

#End Region

#Region "ViewModel Data Methods"

    ''' <summary>
    ''' Both child collections get this view model as parent and share its root, and
    ''' SetLookupValues, ClearDependencyLists, LoadLinkedTablesAsync and SaveDataAsync all expect
    ''' them to exist.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        'Define child view models
        ExamBoardGradeViewModelCollection = New ExamBoardGradeViewModelCollection(RootViewModel, Me, True)
        ExamBoardCentreViewModelCollection = New ExamBoardCentreViewModelCollection(RootViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' Empties both child collections and always reports success; there are no lookup values of its
    ''' own to set.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim IsSet As Boolean = True
        ExamBoardGradeViewModelCollection.ClearCollection(True)
        ExamBoardCentreViewModelCollection.ClearCollection(True)
        Return IsSet
    End Function

    ''' <summary>
    ''' Cast directly to ExamBoardViewModel, so the argument must be of that type or Nothing.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, ExamBoardViewModel)
    End Sub


#End Region

#Region "ViewModel Data Control Methods"

    Protected Overrides Sub ClearDependencyLists()
        ExamBoardGradeViewModelCollection.ClearCollection(True)
        ExamBoardCentreViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    ''' The new grade model is created on ItemModel and wrapped in a view model inside the grade
    ''' collection. The record is flagged modified, and refreshing with LastRecord makes the new row
    ''' current. ItemModel must be loaded first.
    ''' </summary>
    Public Function AddExamBoardGrade() As ExamBoardGradeViewModel
        Dim Grade As ExamBoardGradeModel = ItemModel.AddExamBoardGrade
        Dim box = New ExamBoardGradeViewModel(ExamBoardGradeViewModelCollection, True, Grade, Nothing, False)
        Modified = True
        ExamBoardGradeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)
        Return box
    End Function

    ''' <summary>
    ''' Same steps as AddExamBoardGrade but for centres; the new row becomes the centre collection's
    ''' current record.
    ''' </summary>
    Public Function AddExamBoardCentre() As ExamBoardCentreViewModel
        Dim Grade As ExamBoardCentreModel = ItemModel.AddExamBoardCentre
        Dim box = New ExamBoardCentreViewModel(ExamBoardCentreViewModelCollection, True, Grade, Nothing, False)
        Modified = True
        ExamBoardCentreViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)
        Return box
    End Function

    ''' <summary>
    ''' Goes through the ExamBoard setter, so it has no effect before ItemModel is loaded and it
    ''' still triggers PropertyModified.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal [ID] As Guid)
        Me.ExamBoard = [ID]
    End Sub

#End Region

#Region "ViewModel Code"

    ''' <summary>
    ''' Grade_Label and AvaliableGrades_Label always use the language strings, with no user-label
    ''' override.
    ''' </summary>
    Public ReadOnly Property Grade_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Grade", "Grade")
        End Get
    End Property

    Public ReadOnly Property AvaliableGrades_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AvaliableGrades_Label", "Available Grades")
        End Get
    End Property

#End Region

#Region "Get Item"
    'Setup the how this models data is loaded rebuild / overwrite as required

    Public Overrides Sub BeforeGetItem()
        ' Replaces any mask passed to GetItemAsync, so the fetch and LoadLinkedTablesAsync see
        ' only the grade flag and the centre branch there is skipped on this path.
        IncludeDependantsMask = (
                                    (ExamBoardDependantEnum.ExamBoardGradeModel
                                    )
                                )
    End Sub

#End Region

#Region "Save Code"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems first, and the separator and grade buttons are appended
        ' after the inherited ones.
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1",
            .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' Visibility is a lambda, so ShowToolBarTool is evaluated each time the toolbar asks,
        ' tracking the current mode and selection.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddGrade", .ToolBarToolTip = "Add Grade", .ButtonPath = "ItemAdd",
            .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddGrade")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveGrade", .ToolBarToolTip = "Remove Grade", .ButtonPath = "ItemDelete",
            .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveGrade")})

        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Other keys keep the base decision; only the two grade keys are overridden here.
        Dim Show As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        Select Case ToolBarItemKey
            Case "AddGrade"
                If ViewMode = ViewModeEnum.EditMode Then
                    Show = True
                Else
                    Show = False
                End If
            Case "RemoveGrade"
                ' Remove needs a current grade row as well as edit mode, which ProcessCommandAsync
                ' relies on when it reads CurrentListViewModel.
                If ViewMode = ViewModeEnum.EditMode AndAlso ExamBoardGradeViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Show = True
                Else
                    Show = False
                End If
        End Select
        Return Show
    End Function

    ''' <summary>
    ''' Stores the ID first because the parameterless overload fetches using Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' An empty ServerReplyContext is returned when UpdateRequiredAsync says no reload is
        ' needed, leaving the current ItemModel untouched.
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Exit if no data update is required
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded and BeforeGetItem sets the dependant mask before the proxy call,
        ' which uses Me.IncludeDependantsMask.
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()

        'get the item
        Dim Proxy As New ExamBoardProxy(UseMaster, False)
        Dim DataReply = Await Proxy.GetExamBoardModelAsync(ID, Me.IncludeDependantsMask)
        If DataReply.Success Then
            ' A successful call with no model is turned into a failure with a not-found error, so
            ' callers never get success without an ItemModel.
            If DataReply.Model Is Nothing Then
                DataReply.ResultInformation = ""
                DataReply.Success = False
                DataReply.ErrorContext = New ErrorContext($"ExamBoard with ID {ID} not found", "", "")
                Return DataReply.ToServerReplyContext()
            End If
            ' ItemModel is assigned before linked tables load, because LoadLinkedTablesAsync reads
            ' its grade and centre lists.
            ItemModel = DataReply.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last so that setters run during linked loading or AfterGetItemAsync do not
            ' leave a freshly loaded record marked modified.
            Me.Modified = False
        End If

        Return DataReply.ToServerReplyContext()
    End Function
#End Region

#Region "Lookup"
    ''' <summary>
    ''' Fetches a lookup row only when none is attached; the proxy is disposed by Using, and its
    ''' reply is returned whether or not it succeeded.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        'Use own proxy if called from a non LK context
        Dim LKProxy As ExamBoardProxy = Nothing
        If LKViewModel Is Nothing Then
            LKProxy = New ExamBoardProxy(UseMaster, False)
            Using LKProxy
                Dim LKModelReply = Await LKProxy.ExamBoardLookupItemAsync(ID)
                If LKModelReply.Success Then
                    ' The new lookup row becomes LKViewModel, which the property getters use as
                    ' their fallback when ItemModel is Nothing.
                    LKViewModel = New LKExamBoardViewModel With {.LKExamBoardModel = LKModelReply.Model}
                    Await LoadLookupsAsync()
                End If
                Return LKModelReply
            End Using
        Else
            Return New ServerReplyContext()
        End If

    End Function
#End Region

#Region "Load Linked Items"

    ''' <summary>
    ''' The mask is tested with bitwise And, and any non-zero result counts as True. Each list is
    ''' loaded from ItemModel and then refreshed, keeping its current record.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        'Load Root Up Parent Items
        If Me.IncludeDependantsMask And ExamBoardDependantEnum.ExamBoardGradeModel Then
            'Load Exam Board Grades
            Await ExamBoardGradeViewModelCollection.LoadDependantListAsync(ItemModel.ExamBoardGradeModels)
            ExamBoardGradeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentRecord)
        End If

        If Me.IncludeDependantsMask And ExamBoardDependantEnum.ExamBoardCentreModel Then
            'Load Exam Board Centres
            Await ExamBoardCentreViewModelCollection.LoadDependantListAsync(ItemModel.ExamBoardCentreModels)
            ExamBoardCentreViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentRecord)
        End If

        ' Always reports an empty success reply; load failures are not surfaced here.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "Save Code"

    'Is called before the save changes data processing / validation
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        'any changes to data are made here
        Dim UpdateReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        ' Everything below depends on the pre-update user code succeeding;
        ' AfterUpdateProcessUserCodeAsync also runs when the record had no changes.
        If UpdateReply.Success Then
            Dim ExamBoardProxy As New ExamBoardProxy(UseMaster, False)

            If ItemModel.IsAddedOrModifiedOrDeleted Then

                'any changes to data are made here
                UpdateReply = Await BeforeUpdateUserCodeAsync()

                ' UpdateStages and UpdateProgress each count one step for this record's update.
                UpdateStages += 1
                ' UpdateReply is reassigned here, so the proxy's result decides whether the
                ' after-update steps run.
                UpdateReply = Await ExamBoardProxy.UpdateExamBoardModelAsync(ItemModel)

                UpdateProgress += 1
                If UpdateReply.Success Then
                    'any changes to data are made here
                    UpdateReply = Await AfterUpdateUserCodeAsync()

                    If UpdateReply.Success Then
                        'reset the modified flag
                        Modified = False

                        'Update the client side lookup list
                        Dim LKExamBoardViewModelCollection As LKExamBoardViewModelCollection = Nothing
                        ' The console's lookup list is used only when it holds exam boards;
                        ' otherwise Nothing is passed, and UpdateLKDataAsync only does the server
                        ' sync.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKExamBoardViewModelCollection Then
                            LKExamBoardViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKExamBoardViewModelCollection)
                        End If

                        'Update LK 
                        Await UpdateLKDataAsync(ExamBoardProxy, LKExamBoardViewModelCollection)

                        If LKExamBoardViewModelCollection IsNot Nothing Then
                            LKExamBoardViewModelCollection.RefreshLookupList()
                        End If

                        Dim ExamBoardGradeProxy As New ExamBoardGradeProxy(UseMaster, False)
                        ' Each grade and centre with a loaded model pushes its own lookup sync,
                        ' and rows without a model are skipped. Each list is then refreshed.
                        For Each OneExamBoardGradeViewModel In ExamBoardGradeViewModelCollection.VmFilteredList
                            If OneExamBoardGradeViewModel.ItemModel Is Nothing Then Continue For
                            Await OneExamBoardGradeViewModel.UpdateLKDataAsync(ExamBoardGradeProxy)
                        Next
                        ExamBoardGradeViewModelCollection.RefreshDependantList()

                        Dim ExamBoardCentreProxy As New ExamBoardCentreProxy(UseMaster, False)
                        For Each OneExamBoardCentreViewModel In ExamBoardCentreViewModelCollection.VmFilteredList
                            If OneExamBoardCentreViewModel.ItemModel Is Nothing Then Continue For
                            Await OneExamBoardCentreViewModel.UpdateLKDataAsync(ExamBoardCentreProxy)
                        Next
                        ExamBoardCentreViewModelCollection.RefreshDependantList()

                        RaisePropertyChanged(NameOf(LKViewModel))
                        ' Accepting changes comes after every lookup sync, because those steps
                        ' branch on WasAddedOrModified and WasDeleted.
                        ItemModel.AcceptAllChanges()
                    End If

                End If

            End If

            If UpdateReply.Success Then
                UpdateReply = Await AfterUpdateProcessUserCodeAsync()
            End If

        End If

        Return UpdateReply
    End Function

    ''' <summary>
    ''' For an added or modified record, a slim model carrying only ID, name and Archive is sent to
    ''' the sync store. If a lookup list is loaded, the fresh lookup row is then fetched and either
    ''' appended and selected (new record) or swapped into the row whose "ID" matches (edit). For a
    ''' deleted record, the matching row is removed before the delete is synced.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(ExamBoardProxy As ExamBoardProxy, LKExamBoardViewModelCollection As LKExamBoardViewModelCollection) As Task
        'Update Local Lookups if they are loaded

        'refreshes LK item 
        If ItemModel.WasAddedOrModified Then
            Dim ExamBoardModelUpdate = New ExamBoardModel With {.ExamBoard = ExamBoard, .ExamBoardName = ExamBoardName}
            ExamBoardModelUpdate.Archive = Archive
            Dim UpdateReply As ServerReplyContext = Await ExamBoardProxy.UpdateExamBoardToSyncAsync(True, ExamBoardModelUpdate)
            'Check if LK record exists in collection and if so
            '   Replace with new values 

            'Use lookup
            If LKExamBoardViewModelCollection IsNot Nothing Then
                'Check if lookup is used
                Dim LKReply = Await ExamBoardProxy.ExamBoardLookupItemAsync(ExamBoard)
                If LKReply.Success Then
                    ' A missing lookup row ends the method quietly, leaving the client list as it
                    ' was.
                    If LKReply.Model Is Nothing Then Return
                    Dim NewLKModel As LKExamBoardModel = LKReply.Model
                    'Check if exists
                    If ItemModel.WasAdded Then
                        If LKExamBoardViewModelCollection.VMLK Is Nothing = False Then
                            Dim NewLKRowViewModel = New LKExamBoardViewModel With {.LKExamBoardModel = NewLKModel}
                            LKExamBoardViewModelCollection.VMLK.Add(NewLKRowViewModel)
                            'Set as selected
                            Await LKExamBoardViewModelCollection.SetCurrentLKViewModelAsync(NewLKRowViewModel)
                        End If
                    Else
                        'Update
                        If LKExamBoardViewModelCollection IsNot Nothing Then
                            If LKExamBoardViewModelCollection.VMLK Is Nothing = False Then
                                ' Matches rows by their "ID" value against this record's ID; if no
                                ' row matches, nothing is replaced.
                                Dim LKRowViewModel As LKExamBoardViewModel = LKExamBoardViewModelCollection.VMLK.Where(Function(x) (x.GetValue(Of Guid)("ID") = ID)).FirstOrDefault
                                'Update
                                If LKRowViewModel IsNot Nothing Then
                                    LKRowViewModel.LKExamBoardModel = NewLKModel
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then

            'Use lookup
            Dim LKRowViewModel As LKExamBoardViewModel = Nothing

            If LKExamBoardViewModelCollection IsNot Nothing Then
                LKRowViewModel = LKExamBoardViewModelCollection.VMLK.Where(Function(x) (x.GetValue(Of Guid)("ID") = ID)).FirstOrDefault

                ' After the removal, an empty filtered list clears the current selection, and
                ' otherwise SetSelectedAsync(-1) is called.
                LKExamBoardViewModelCollection.VMLK.Remove(LKRowViewModel)

                'Is the selected LK
                If LKExamBoardViewModelCollection.VMFilteredLK.Count = 0 Then
                    'Select row not in this collection
                    Await LKExamBoardViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKExamBoardViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            Dim DeleteReply As ServerReplyContext = Await ExamBoardProxy.DeleteExamBoardToSyncAsync(True, ExamBoard)

        End If

    End Function


    ''' <summary>
    ''' Does the same server sync as the overload above without touching any client lookup list, for
    ''' callers that have none loaded.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(ExamBoardProxy As ExamBoardProxy) As Task
        'Update Local Lookups if they are loaded

        'refreshes LK item 
        If ItemModel.WasAddedOrModified Then
            Dim ExamBoardModelUpdate = New ExamBoardModel With {.ExamBoard = ExamBoard, .ExamBoardName = ExamBoardName}
            ExamBoardModelUpdate.Archive = Archive
            Dim UpdateReply As ServerReplyContext = Await ExamBoardProxy.UpdateExamBoardToSyncAsync(True, ExamBoardModelUpdate)
        ElseIf ItemModel.WasDeleted Then
            Dim DeleteReply As ServerReplyContext = Await ExamBoardProxy.DeleteExamBoardToSyncAsync(True, ExamBoard)
        End If

    End Function

#End Region

    ''' <summary>
    ''' No lookups exist for this record, so it only marks them loaded and reports True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' Commands other than the two grade keys fall through to the base handler.
        Select Case CStr(Param)
            Case "AddGrade"
                Dim NewBox = AddExamBoardGrade()
                ' The new grade is linked to this board's ID and given a default description, then
                ' the list is refreshed, keeping the new row current.
                NewBox.ExamBoard = ID
                NewBox.ExamBoardGradeDsc = "New Grade"
                ExamBoardGradeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentRecord)
                Return New CommandReplyContext(True)

            Case "RemoveGrade"

                ' A grade that was never saved is deleted outright, while a saved grade is only
                ' archived, so it stays in the list and goes through the next save.
                If ExamBoardGradeViewModelCollection.CurrentListViewModel.ObjectState = DataEnums.ObjectStateEnum.Added Then
                    ExamBoardGradeViewModelCollection.DeleteCurrent()
                Else
                    ExamBoardGradeViewModelCollection.CurrentListViewModel.Archive = True
                End If
                ExamBoardGradeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentRecord)

                Return New CommandReplyContext(True)

        End Select

        Return Await MyBase.ProcessCommandAsync(Param)
    End Function


End Class
