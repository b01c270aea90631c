' Presents one learning-duration record (an ID, a description and a position) to a record card.
' Each value is read from the loaded ItemModel when there is one, otherwise from the lookup row in
' LKViewModel, and a fixed placeholder is used in design mode. Every field has label, visibility
' and tooltip companions that prefer user-defined settings and fall back to language strings.
' GetItemAsync fetches the full model through LearningDurationProxy and then runs the linked-table
' and after-get hooks, while GetLookupItemAsync fills only the lookup row. SaveDataAsync wraps the
' proxy update in before- and after-update hooks, then mirrors the change into the sync store and
' any on-screen lookup collection through UpdateLKDataAsync before accepting the model's changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.PreDefined.Languages

''' <summary>
''' The generic argument fixes ItemModel to LearningDurationModel, which every field property reads
''' and writes.
''' </summary>
Public Class LearningDurationViewModel
    Inherits RecordCardBaseViewModel(Of LearningDurationModel)

#Region "Properties"
    ''' <summary>
    ''' The getter tries its sources in a fixed order: design mode, then the loaded ItemModel, then
    ''' the lookup row's "ID" column. With neither model it returns Nothing, which becomes the Guid
    ''' default.
    ''' </summary>
    <VSEditor("tblLearningDuration", "LearningDuration")>
    Public Property LearningDuration As System.Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LearningDuration
            ElseIf LKLearningDurationViewModel IsNot Nothing Then
                Return LKLearningDurationViewModel.GetValue(Of System.Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid)
            ' Writes only reach ItemModel, so a value assigned while only the lookup row is loaded
            ' is dropped without error; SetRecordID depends on this setter.
            If ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue is called so
                ' PropertyModified can be given what the field held before the write.
                Dim OldValue As System.Guid = ItemModel.LearningDuration
                ' PropertyChanged fires only when ChangePropertyValue reports a change, but
                ' PropertyModified is called on every assignment, including one that sets the same
                ' value.
                If ChangePropertyValue(ItemModel.LearningDuration, value, "LearningDuration") Then RaisePropertyChanged("LearningDuration")
                PropertyModified(Of System.Guid)("LearningDuration", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LearningDuration_Label As String
        Get
            Dim S As String = ""
            ' When UserGetLabelDsc returns True it has already filled S, so the empty Then branch
            ' keeps that user label. Only a False result falls back to the language string with
            ' its literal default.
            If UserGetLabelDsc("LearningDuration", S) Then
            Else
                S = XperiosLanguage.GetLanguageString("LearningDuration", "Learning Duration")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property LearningDuration_Visible As Boolean
        Get
            ' Hide and Show from user code win outright. Notspecified always shows the ID, and any
            ' other enum value hides it.
            Select Case UserCodeCheckVisibility("LearningDuration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim XV As ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LearningDuration_ToolTip As String
        Get
            ' An empty result from UserDefinedToolTip means no user tooltip is set, so the
            ' localised default is used instead.
            Dim S As String = UserDefinedToolTip("LearningDuration")
            If S = "" Then S = XperiosLanguage.GetLanguageString("LearningDuration_ToolTip", "Enter Learning Duration")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is carried only by the editor attribute; the setter below does not check the
    ''' length itself.
    ''' </summary>
    <VSEditor("tblLearningDuration", "LearningDurationDsc", MaxLength:=30)>
    Public Property LearningDurationDsc As System.String
        Get
            If IsDesignMode Then
                Return "(LearningDurationDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LearningDurationDsc
            ElseIf LKLearningDurationViewModel IsNot Nothing Then
                Return LKLearningDurationViewModel.GetValue(Of System.String)("LearningDurationDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' A Nothing value is ignored, so the description cannot be cleared to Nothing through
            ' this property, although an empty string is accepted.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.String = ItemModel.LearningDurationDsc
                If ChangePropertyValue(ItemModel.LearningDurationDsc, value, "LearningDurationDsc") Then RaisePropertyChanged("LearningDurationDsc")
                PropertyModified(Of System.String)("LearningDurationDsc", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LearningDurationDsc_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("LearningDurationDsc", S) Then
            Else
                S = XperiosLanguage.GetLanguageString("LearningDurationDsc", "Learning Duration")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property LearningDurationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDurationDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In Record view mode an empty description hides the field. VB's string =
                    ' treats Nothing as equal to "", so a Nothing description hides it too. Every
                    ' other view mode shows the field.
                    Select Case ViewMode
                        Case ViewModeEnum.Record
                            If LearningDurationDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LearningDurationDsc_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("LearningDurationDsc")
            If S = "" Then S = XperiosLanguage.GetLanguageString("LearningDurationDsc_ToolTip", "Enter Learning Duration")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' The same three-source lookup as LearningDuration, except that design mode yields 1 and the
    ''' no-model case yields 0 instead of Nothing.
    ''' </summary>
    <VSEditor("tblLearningDuration", "Position")>
    Public Property Position As System.Int32
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Position
            ElseIf LKLearningDurationViewModel IsNot Nothing Then
                Return LKLearningDurationViewModel.GetValue(Of System.Int32)("Position")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As System.Int32)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Int32 = ItemModel.Position
                If ChangePropertyValue(ItemModel.Position, value, "Position") Then RaisePropertyChanged("Position")
                PropertyModified(Of System.Int32)("Position", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Position_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("Position", S) Then
            Else
                S = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Record
                            ' In Record view a record with Position 0 shows no position row, while
                            ' one with Position 3 shows it. Other view modes always show the
                            ' field.
                            If Position = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("Position")
            If S = "" Then S = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' An abbreviation from GetAbbrv wins. Otherwise the lookup row's AbbrvDsc is used when a
    ''' lookup model exists, and failing that the abbreviation is derived from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"
            Dim S As String = GetAbbrv()
            If S = "" Then
                If LKViewModel Is Nothing Then
                    S = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    S = LKViewModel.AbbrvDsc
                End If
            End If
            Return S
        End Get
    End Property

    ''' <summary>
    ''' A name from GetDisplayName wins. Otherwise, with no lookup model, the description is used,
    ''' and a record that is newly added with an empty description shows "Adding New Record". A
    ''' description of "Two weeks" therefore displays as is, while a blank new record shows the
    ''' adding text. With a lookup model, its DisplayName is used.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim S As String = GetDisplayName()
            If S = "" Then
                If LKViewModel Is Nothing Then
                    ' Normalises a Nothing description to "" so this branch returns an empty
                    ' string rather than Nothing when nothing else applies.
                    S = If(LearningDurationDsc Is Nothing, "", LearningDurationDsc)
                    If S = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then S = "Adding New Record"
                        End If
                    End If
                Else
                    S = LKViewModel.DisplayName
                End If
            End If
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Exposes the base LKViewModel under its specific type so the field getters can read lookup
    ''' columns by name through GetValue.
    ''' </summary>
    Public ReadOnly Property LKLearningDurationViewModel As LKLearningDurationViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Filled by SetParentExtractViewModel; the incoming interface reference is converted to this
    ''' class's type on assignment.
    ''' </summary>
    Private Property ParentExtractViewModel As LearningDurationViewModel
#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel runs, so the base
    ''' initialisation sees them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' There are no lookup values to prepare, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Left empty because there are no dependant lists to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Routes the ID through the LearningDuration setter, so it only takes effect once ItemModel is
    ''' loaded and is recorded through PropertyModified like any user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
        Me.LearningDuration = ID
    End Sub

    ''' <summary>
    ''' Runs before the base hook. If the display container is currently showing a learning-duration
    ''' lookup collection, that list is refreshed so it reflects the saved row. SaveDataAsync calls
    ''' this and refreshes the same collection again after UpdateLKDataAsync.
    ''' </summary>
    Public Overrides Function AfterUpdateUserCodeAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing Then
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKLearningDurationViewModelCollection Then
                Dim V As LKLearningDurationViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                V.RefreshLookupList()
            End If
        End If
        Return MyBase.AfterUpdateUserCodeAsync()
    End Function

#Region "Lists"
#End Region

#Region "Loading"

    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' ID is stored first because the parameterless overload and the proxy fetch read it from
        ' the instance.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new default ServerReplyContext is returned and no lookups,
        ' hooks or server fetch run.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        ' Lookups are loaded and BeforeGetItem runs before the fetch, so both happen even if the
        ' record then turns out to be missing.
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()

        Dim A = Await New LearningDurationProxy(UseMaster, False).GetLearningDurationModelAsync(ID)

        If A.Success Then
            ' A successful reply without a model is turned into a failure carrying an error that
            ' names the ID, so a missing record leaves ItemModel untouched.
            If A.Model Is Nothing Then
                A.ResultInformation = ""
                A.Success = False
                A.ErrorContext = New ErrorContext($"LearningDuration with ID {ID} not found", "", "")
                Return A.ToServerReplyContext
            End If

            ' ItemModel is replaced before LoadLinkedTablesAsync and AfterGetItemAsync so both
            ' hooks work on the newly fetched record.
            ItemModel = A.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Modified is cleared last, so changes made by the hooks while loading do not leave
            ' the card marked as edited.
            Modified = False
        End If
        Return A.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' A lookup row is fetched only once. Later calls return a default reply without contacting
        ' the server, and the Using block disposes the proxy after the single request.
        If LKViewModel Is Nothing Then
            Using DP As New LearningDurationProxy(UseMaster, False)
                Dim A As ServerLKModelReplyContext(Of LKLearningDurationModel) = Await DP.LearningDurationLookupItemAsync(ID)
                If A.Success Then
                    LKViewModel = New LKLearningDurationViewModel With {.LKLearningDurationModel = A.Model}
                    Await LoadLookupsAsync()
                End If
                Return A
            End Using
        Else
            Return New ServerReplyContext
        End If

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' There are no linked tables, so this returns an already completed default reply.
        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext)

    End Function

#End Region

#Region "Saving"

    Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' The before-update process hook gates the whole save: if it fails, its reply is returned
        ' and nothing is sent.
        Dim A As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync

        If A.Success Then
            Dim DP As New LearningDurationProxy(UseMaster, False)

            ' Only an added, modified or deleted model is sent to the server. An unchanged model
            ' skips straight to the after-update process hook.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                A = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is raised before the server call and UpdateProgress after it, so
                ' progress can be measured in stages.
                UpdateStages += 1

                A = Await DP.UpdateLearningDurationModelAsync(ItemModel)
                UpdateProgress += 1
                If A.Success Then

                    ' The after-update hook runs only when the server update succeeded, and its
                    ' reply then decides whether local state is updated.
                    A = Await AfterUpdateUserCodeAsync()

                    If A.Success Then
                        Modified = False

                        ' VM stays Nothing unless the display container is showing a
                        ' learning-duration lookup collection. In that case UpdateLKDataAsync only
                        ' writes to the sync store.
                        Dim VM As LKLearningDurationViewModelCollection = Nothing
                        If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing Then
                            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKLearningDurationViewModelCollection Then
                                VM = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                            End If
                        End If
                        Await UpdateLKDataAsync(DP, VM)
                        If VM IsNot Nothing Then
                            VM.RefreshLookupList()
                        End If
                        ' Raised after UpdateLKDataAsync, which may have replaced the lookup row
                        ' shown for this record.
                        RaisePropertyChanged("LKViewModel")

                        ' Changes are accepted only after UpdateLKDataAsync, which branches on
                        ' ItemModel's WasAdded, WasAddedOrModified and WasDeleted flags.
                        ItemModel.AcceptAllChanges()

                    End If
                End If
            End If
            ' Runs whenever A is still successful, which includes the case where nothing had
            ' changed and no server call was made.
            If A.Success Then
                A = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return A
    End Function

    Public Async Function UpdateLKDataAsync(LearningDurationProxy As LearningDurationProxy, LKLearningDurationViewModelCollection As LKLearningDurationViewModelCollection) As System.Threading.Tasks.Task
        ' Adds and edits write a flat copy of the three fields plus Archive to the sync store.
        ' When a collection is on screen, the fresh lookup row is then either appended and made
        ' current for an add, or swapped into the existing entry for an edit. Deletes update the
        ' collection first and remove the sync-store row afterwards.
        If ItemModel.WasAddedOrModified Then
            ' The values are read through this class's properties, which read ItemModel here
            ' because UpdateLKDataAsync is only reached with a loaded model.
            Dim LKLearningDuration As New LearningDurationModel With {
                .LearningDuration = LearningDuration,
                 .LearningDurationDsc = LearningDurationDsc,
              .Position = Position}
            LKLearningDuration.Archive = Archive
            Await LearningDurationProxy.UpdateLearningDurationToSyncAsync(True, LKLearningDuration)
            If LKLearningDurationViewModelCollection Is Nothing Then
            Else
                ' The lookup row is re-read from the proxy so that the collection gets the
                ' server's view of the saved record rather than the local copy.
                Dim RetSC As ServerLKModelReplyContext(Of LKLearningDurationModel) = Await LearningDurationProxy.LearningDurationLookupItemAsync(LearningDuration)
                If RetSC.Success Then
                    If RetSC.Model Is Nothing Then
                    Else
                        Dim LKLearningDurationModel = RetSC.Model
                        If ItemModel.WasAdded Then
                            If LKLearningDurationViewModelCollection.VMLK Is Nothing Then
                            Else
                                Dim NewVM As New LKLearningDurationViewModel With {.LKLearningDurationModel = LKLearningDurationModel}
                                LKLearningDurationViewModelCollection.VMLK.Add(NewVM)
                                Await LKLearningDurationViewModelCollection.SetCurrentLKViewModelAsync(NewVM)
                            End If
                        Else
                            If LKLearningDurationViewModelCollection IsNot Nothing Then
                                If LKLearningDurationViewModelCollection.VMLK Is Nothing Then
                                Else
                                    ' The entry to refresh is matched by ID. If no entry matches,
                                    ' the collection is left unchanged.
                                    Dim CurVM As LKLearningDurationViewModel = LKLearningDurationViewModelCollection.VMLK.Where(Function(x) x.ID = LearningDuration).FirstOrDefault
                                    If CurVM Is Nothing Then
                                    Else
                                        CurVM.LKLearningDurationModel = LKLearningDurationModel
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim DeletedLKLearningDurationVM As LKLearningDurationViewModel = Nothing
            Dim DeletedLKLearningDurationModel As LKLearningDurationModel = Nothing
            If LKLearningDurationViewModelCollection IsNot Nothing Then
                DeletedLKLearningDurationVM = LKLearningDurationViewModelCollection.VMLK.Where(Function(x) x.ID = LearningDuration).FirstOrDefault
                DeletedLKLearningDurationModel = If(DeletedLKLearningDurationVM Is Nothing, Nothing, DeletedLKLearningDurationVM.LKLearningDurationModel)
                LKLearningDurationViewModelCollection.VMLK.Remove(DeletedLKLearningDurationVM)
                ' If removal leaves the filtered view empty, the current lookup is cleared;
                ' otherwise the selection is moved to index -1.
                If LKLearningDurationViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKLearningDurationViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKLearningDurationViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync-store delete runs whether or not a collection was shown, after any
            ' on-screen removal.
            Await LearningDurationProxy.DeleteLearningDurationToSyncAsync(True, LearningDuration)

        End If
    End Function

    ''' <summary>
    ''' Performs the same sync-store writes as the other overload but leaves any on-screen lookup
    ''' collection untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LearningDurationProxy As LearningDurationProxy) As System.Threading.Tasks.Task
        If ItemModel.WasAddedOrModified Then
            Dim LKLearningDuration As New LearningDurationModel With {
                .LearningDuration = LearningDuration,
                 .LearningDurationDsc = LearningDurationDsc,
              .Position = Position}
            LKLearningDuration.Archive = Archive
            Await LearningDurationProxy.UpdateLearningDurationToSyncAsync(True, LKLearningDuration)
        ElseIf ItemModel.WasDeleted Then
            Await LearningDurationProxy.DeleteLearningDurationToSyncAsync(True, LearningDuration)
        End If
    End Function
#End Region

#End Region

#Region "Lookups"
    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)
        ' There are no lookup lists to load. The flag is set here, and GetItemAsync also assigns
        ' this method's True result to LookupsLoaded.
        LookupsLoaded = True
        Return Await System.Threading.Tasks.Task.FromResult(True)
    End Function

#End Region

End Class
