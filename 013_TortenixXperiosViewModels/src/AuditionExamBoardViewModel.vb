' A view model for one audition–exam-board link row, holding three Guid keys (the row's own key,
' the audition and the exam board), each with label, visibility and tooltip companions for the UI.
' Getters read from the loaded ItemModel, fall back to the lookup view model when no model is
' loaded, and return Guid.Empty in design mode. Setters write through to ItemModel and flag both
' the item and, when attached, its parent collection as modified. GetItemAsync and SaveDataAsync
' drive loading and saving through AuditionExamBoardProxy. The exam board lookup list comes from
' the parent collection when there is one, and from LoadLookupsAsync otherwise.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

Partial Public Class AuditionExamBoardViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Local lookup list, used only when the item has no parent collection; otherwise the
    ''' ExamBoardLK getter returns the collection's shared list instead.
    ''' </summary>
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)

#Region "Properties"

    Public ReadOnly Property ParentCollection() As AuditionExamBoardViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel() As AuditionExamBoardModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As AuditionExamBoardModel)
            ItemModelBase = value
        End Set
    End Property

    Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
    <VSEditor("tblAuditionExamBoard", "Audition")>
    Public Property Audition() As Guid
        Get
            ' Design mode returns an empty Guid, so designers can render the view without a loaded
            ' model.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Audition
            ElseIf LKAuditionExamBoardViewModel IsNot Nothing Then
                Return LKAuditionExamBoardViewModel.GetValue(Of Guid)("Audition")
            End If
        End Get
        Set(ByVal value As Guid)
            ' With no ItemModel the assignment is silently dropped, so the item must be loaded
            ' before it can be edited.
            If ItemModel IsNot Nothing Then
                Dim OriginalValue As Guid = ItemModel.Audition
                If ChangePropertyValue(ItemModel.Audition, value, "Audition") Then
                        ' The lookup-display property is notified too, so bound controls showing
                        ' audition details refresh with the key.
                        RaisePropertyChanged("Audition")
                        RaisePropertyChanged("Audition_AuditionLK")
                    End If
                ' From here on the steps run even when ChangePropertyValue reports no change, so
                ' assigning the same value still marks the item and collection modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' OriginalValue was captured before ChangePropertyValue ran, so PropertyModified
                ' receives the value from before this edit.
                PropertyModified("Audition", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audition_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc when user code supplies a label and returns True;
            ' otherwise the language string applies, with the English text as its default.
            If UserGetLabelDsc("Audition", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Audition_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True in every view mode,
            ' and any other enum value gives False.
            Dim User_Visible As CheckVisibilityEnum = UserCodeCheckVisibility("Audition")
            Select Case User_Visible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip() As String
        Get
            Dim ToolTip = UserDefinedToolTip("Audition")
            ' An empty user tooltip falls back to the localized "Enter Audition" text.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            End If
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblAuditionExamBoard", "AuditionExamBoard")>
    Public Property AuditionExamBoard() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuditionExamBoard
            ElseIf LKAuditionExamBoardViewModel IsNot Nothing Then
                ' The lookup row stores this row's own key under "ID" rather than under the
                ' property name.
                Return LKAuditionExamBoardViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OriginalValue As Guid = ItemModel.AuditionExamBoard
                ' Unlike Audition and ExamBoard, this key has no dependent lookup property, so
                ' only its own change is raised.
                If ChangePropertyValue(ItemModel.AuditionExamBoard, value, "AuditionExamBoard") Then
                        RaisePropertyChanged("AuditionExamBoard")
                    End If
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AuditionExamBoard", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionExamBoard_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AuditionExamBoard", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AuditionExamBoard", "Audition Exam Board")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionExamBoard_Visible() As Boolean
        Get
            Dim User_Visible As CheckVisibilityEnum = UserCodeCheckVisibility("AuditionExamBoard")
            Select Case User_Visible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionExamBoard_ToolTip() As String
        Get
            Dim ToolTip = UserDefinedToolTip("AuditionExamBoard")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("AuditionExamBoard_ToolTip", "Enter Audition Exam Board")
            End If
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblAuditionExamBoard", "ExamBoard")>
    Public Property ExamBoard() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamBoard
            ElseIf LKAuditionExamBoardViewModel IsNot Nothing Then
                Return LKAuditionExamBoardViewModel.GetValue(Of Guid)("ExamBoard")
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OriginalValue As Guid = ItemModel.ExamBoard
                If ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard") Then
                        RaisePropertyChanged("ExamBoard")
                        ' Refreshes bindings on the derived exam board lookup, which
                        ' ExamBoard_ExamBoardName and ExamBoard_GradeCnt read.
                        RaisePropertyChanged("ExamBoard_ExamBoardLK")
                    End If
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ExamBoard", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamBoard_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ExamBoard", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible() As Boolean
        Get
            Dim User_Visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoard")
            Select Case User_Visible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ToolTip() As String
        Get
            Dim ToolTip = UserDefinedToolTip("ExamBoard")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Exposes the base class's LKViewModel as its typed form; it is set by the constructor or by
    ''' InitLookupViewModel.
    ''' </summary>
    Public ReadOnly Property LKAuditionExamBoardViewModel() As LKAuditionExamBoardViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A standalone item has no root, so callers must handle Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    Public Sub New(ByVal ParentCollection As AuditionExamBoardViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)

        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "AuditionExamBoards"
        InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()

        ' Supplies an empty lookup model, so the lookup view model never holds a null model.
        Dim CurrentLKViewModel As New LKAuditionExamBoardViewModel With {.LKAuditionExamBoardModel = New LKAuditionExamBoardModel}
        LKViewModel = CurrentLKViewModel
    End Sub
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' While a parent collection exists, every item shares the collection's list, and the
            ' setter's local value is not returned.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardLK
            Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            ' A change notifies "ExamBoard", so editors bound to the exam board field re-read
            ' their choices.
            If ChangePropertyValue(m_ExamBoardLK, value, "") Then
                RaisePropertyChanged("ExamBoard")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
        Get
            ' GetAvailableLK takes precedence. Only when it gives Nothing is the full ExamBoardLK
            ' list passed through FilterLookup for the "ExamBoard" field. With neither source, the
            ' result is Nothing, not an empty list.
            Dim Item As IEnumerable(Of LKExamBoardViewModel) = GetAvailableLK(Of LKExamBoardViewModel)()
            If Item IsNot Nothing Then
                Return Item.ToList()
            ElseIf ExamBoardLK IsNot Nothing Then
                Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
            End If
            Return Nothing
        End Get
    End Property

    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public ReadOnly Property ExamBoard_ExamBoardName() As String
        Get
            If IsDesignMode Then
                Return "(ExamBoardName Value)"
            Else
                ' The null-conditional returns Nothing when no lookup matches the current
                ' ExamBoard key.
                Return ExamBoard_ExamBoardLK?.ExamBoardName
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ExamBoardName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ExamBoard_ExamBoardName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ExamBoardName_Visible() As Boolean
        Get
            Dim User_Visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoard_ExamBoardName")
            Select Case User_Visible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' In VB, Nothing = "" is True, so in list view the column is hidden
                            ' both for an empty name and when no exam board matched.
                            If ExamBoard_ExamBoardName = "" Then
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

    Public ReadOnly Property ExamBoard_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ExamBoard_Archive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoard_Archive_Visible() As Boolean
        Get
            Dim User_Visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoard_Archive")
            Select Case User_Visible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "GradeCnt")>
    Public ReadOnly Property ExamBoard_GradeCnt() As Integer?
        Get
            If IsDesignMode Then
                ' A placeholder count, so design-time layouts show a value.
                Return 1
            Else
                ' Integer? lets an unmatched exam board give Nothing instead of zero.
                Return ExamBoard_ExamBoardLK?.GradeCnt
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoard_GradeCnt_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ExamBoard_GradeCnt", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoard_GradeCnt_Visible() As Boolean
        Get
            Dim User_Visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoard_GradeCnt")
            Select Case User_Visible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' Comparing Nothing = 0 gives a null Boolean, which If treats as
                            ' False. In list view, a count of 0 hides the column, but a missing
                            ' count (Nothing) reaches the Else branch and shows it.
                            If ExamBoard_GradeCnt = 0 Then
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
#End Region


#Region "Driving Methods"
    ''' <summary>
    ''' Fetches only when no model is loaded. The key then comes from AuditionExamBoard, which is
    ''' the lookup row's "ID" or Guid.Empty. A loaded item gets a fresh reply with no server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using the current key, so it only makes sense once AuditionExamBoard resolves to
        ' a stored row.
        Return Await GetItemAsync(AuditionExamBoard, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check, so UpdateRequiredAsync and later hooks see
        ' the requested dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no update is needed, the method returns a fresh reply
        ' without calling the server.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Only a standalone item loads its own lookups; items in a collection use the collection's
        ' shared lists.
        If ParentCollection Is Nothing Then
            Dim CurrentViewModel As AuditionExamBoardViewModel = Me
            CurrentViewModel.LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim AuditionExamBoardReplyModel = Await New AuditionExamBoardProxy(UseMaster, False).GetAuditionExamBoardModelAsync(ID)
        If AuditionExamBoardReplyModel.Success Then
            ' A successful call that returns no row is turned into a failure with a "not found"
            ' error carrying the ID.
            If AuditionExamBoardReplyModel.Model Is Nothing Then
                AuditionExamBoardReplyModel.ResultInformation = ""
                AuditionExamBoardReplyModel.Success = False
                AuditionExamBoardReplyModel.ErrorContext = New ErrorContext($"AuditionExamBoard with ID {ID} not found", "", "")
                Return AuditionExamBoardReplyModel.ToServerReplyContext
            End If
            ' The model is assigned before linked tables and AfterGetItemAsync run, so those steps
            ' work on the new row.
            ItemModel = AuditionExamBoardReplyModel.Model
            Dim ServerReply = Await LoadLinkedTablesAsync()
            ' The replies from linked tables and the after-get hook are overwritten and not
            ' returned. The caller always gets the fetch reply, and Modified is reset because the
            ' loaded values are unedited.
            ServerReply = Await AfterGetItemAsync()
            Modified = False
        End If
        Return AuditionExamBoardReplyModel.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This item type has no linked tables, so a fresh reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


#End Region

#Region "Save Record"

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Each stage runs only if the previous one succeeded, and the first failing reply is
        ' returned unchanged.
        Dim ServerReply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If ServerReply.Success = True Then
            Dim CurrentProxy As New AuditionExamBoardProxy(UseMaster, False)
            ServerReply = Await CurrentProxy.UpdateAuditionExamBoardModelAsync(ItemModel)
            If ServerReply.Success Then
                ServerReply = Await AfterUpdateUserCodeAsync()
                If ServerReply.Success Then
                    ' Modified is cleared only after both the server update and the after-update
                    ' hook succeed, so a failed save leaves the item flagged for retry.
                    Modified = False
                    ' The same proxy instance is reused for the sync update that follows the save.
                    Await UpdateLKDataAsync(CurrentProxy)
                End If
            End If
        End If
        Return ServerReply
    End Function

    Public Async Function UpdateLKDataAsync(ByVal AuditionExamBoardProxy As AuditionExamBoardProxy) As Task

        ' Needs a non-null ItemModel. Added or modified rows are sent to sync as a new model
        ' holding only the three keys, and deleted rows by key alone. Rows in any other state send
        ' nothing.
        If ItemModel.WasAddedOrModified Then
            Dim CurrentModel As New AuditionExamBoardModel With {.AuditionExamBoard = AuditionExamBoard, .Audition = Audition, .ExamBoard = ExamBoard}
            Await AuditionExamBoardProxy.UpdateAuditionExamBoardToSyncAsync(True, CurrentModel)
        ElseIf ItemModel.WasDeleted Then
            Await AuditionExamBoardProxy.DeleteAuditionExamBoardToSyncAsync(True, AuditionExamBoard)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call during the fetch does not
            ' start another request.
            LookupsLoaded = True
            ' After ConfigureAwait(False), the rest of the method, including the property
            ' notifications, may run on a thread-pool thread instead of the caller's context.
            Dim LKModelReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy(UseMaster, False).ExamBoardLookupAsync("").ConfigureAwait(False)
            Dim ExamBoardLKVMList As New List(Of LKExamBoardViewModel)

            If LKModelReply.Success Then
                For Each LKModel As LKExamBoardModel In LKModelReply.ModelList
                    ExamBoardLKVMList.Add(New LKExamBoardViewModel With {.LKExamBoardModel = LKModel})
                Next
                ExamBoardLK = ExamBoardLKVMList
            Else
                ' A failed fetch stores an empty list rather than Nothing, so AvailableExamBoardLK
                ' filters an empty list instead of returning Nothing.
                ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If

            RaisePropertyChanged("AvailableExamBoardLK")
            RaisePropertyChanged("ExamBoard_DisplayName")
        End If
        ' Runs on every call, even when the lookups were already loaded, and the method returns
        ' True regardless of whether the fetch succeeded.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function


#End Region


End Class
