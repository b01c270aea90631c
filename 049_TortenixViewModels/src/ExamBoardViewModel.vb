' Presents one exam board record for editing, wrapping an ExamBoardModel (ItemModel) and falling
' back to the lookup row (LKViewModel) when no full model is loaded. Each field has value, label,
' visibility and tooltip properties, and each of these lets the base class's user-code hooks win
' over built-in defaults. DefineDependantViewModels creates the grade and centre child
' collections, and they must exist before SetLookupValues or ClearDependencyLists run, since both
' dereference them. GetItem fetches the record through ExamBoardProxy and fills the children
' through LoadLinkedTables. Save pushes changes, runs the user-code hooks and then refreshes the
' sync store and the console's lookup list.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class ExamBoardViewModel
    Inherits RecordCardBaseViewModel(Of ExamBoardModel)

    ''' <summary>
    ''' The record key. The getter prefers, in order, a parsed fixed GUID in design mode, the loaded
    ''' model, then the lookup row's "ID" column; with neither it returns Nothing converted to a
    ''' Guid.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoard")>
    Public Property ExamBoard As System.Guid
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.ExamBoard
            Else
                If Not LKExamBoardViewModel Is Nothing Then
                    Return LKExamBoardViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' The old value is captured before ChangePropertyValue overwrites the model, so
            ' PropertyModified gets it. PropertyModified runs even when ChangePropertyValue
            ' reports no change. The setter reads ItemModel directly, so a model must be loaded;
            ' SetRecordID also writes through here.
            Dim previousValue As System.Guid = ItemModel.ExamBoard
            If ChangePropertyValue(ItemModel.ExamBoard, value, NameOf(ExamBoard)) Then
                RaisePropertyChanged(NameOf(ExamBoard))
            End If
            PropertyModified(NameOf(ExamBoard), previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim LabelText As String = ""
            ' When the user-code hook returns True, the text it left in LabelText is used.
            ' Otherwise the text lookup keyed "ExamBoard" supplies it, defaulting to "Exam Board".
            If UserGetLabelDsc(NameOf(ExamBoard), LabelText) = False Then
                LabelText = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            ' Hide and Show from user code decide outright. UseForm defers to ViewMode, and here
            ' both viewing and every other mode give True. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(ExamBoard))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseForm
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ToolTip As String
        Get
            ' An empty string from the user-code tooltip hook means none was defined, so the fixed
            ' prompt is used.
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(ExamBoard))
            If ToolTipText = "" Then
                ToolTipText = "Enter ExamBoard"
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute ties this property to column ExamBoardName of tblExamBoard and caps
    ''' input at 50 characters.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public Property ExamBoardName As System.String
        Get
            ' In design mode a literal sample text is shown so the designer has something to
            ' render.
            If Bootstrapper.isDesignMode = True Then Return "(ExamBoardName Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.ExamBoardName
            Else
                If Not LKExamBoardViewModel Is Nothing Then
                    Return LKExamBoardViewModel.GetValue(Of String)("ExamBoardName")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.String)
            ' Assigning Nothing is ignored entirely, with no change, notification or
            ' PropertyModified call. An empty string is accepted and stored.
            If Not value Is Nothing Then
                Dim previousValue As System.String = ItemModel.ExamBoardName
                If ChangePropertyValue(ItemModel.ExamBoardName, value, NameOf(ExamBoardName)) Then
                    RaisePropertyChanged(NameOf(ExamBoardName))
                End If
                PropertyModified(NameOf(ExamBoardName), previousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamBoardName_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc(NameOf(ExamBoardName), LabelText) = False Then
                LabelText = EnsembleViewModel.GetTextString("ExamBoardName", "Exam Board Name")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_Visible As Boolean
        Get
            ' Same user-code precedence as ExamBoard_Visible, but under UseForm in viewing mode an
            ' empty name hides the field.
            Select Case UserCodeCheckVisibility(NameOf(ExamBoardName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseForm
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' VB string equality treats Nothing as "", so a record whose name is
                            ' Nothing is also hidden while viewing; in editing mode it stays
                            ' visible so it can be filled in.
                            If (ExamBoardName = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_ToolTip As String
        Get
            ' Falls back to the fixed prompt when user code gives an empty tooltip.
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(ExamBoardName))
            If ToolTipText = "" Then
                ToolTipText = "Enter ExamBoardName"
            End If
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Design mode shows "AB". Otherwise an abbreviation from user code wins. Failing that,
            ' it is derived from DisplayName when there is no lookup row, or taken from the lookup
            ' row's own AbbrvDsc.
            If Bootstrapper.isDesignMode = True Then
                Return "AB"
            End If
            Dim Abbrev As String = GetAbbrv()
            If (Abbrev = "") Then
                If (LKViewModel Is Nothing) Then
                    Abbrev = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbrev = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbrev
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' Resolution order: user-code display name, then the lookup row's DisplayName if one
            ' exists, else the record's name. Example: no lookup, name Nothing and
            ' ItemModel.IsAdded True gives "Adding New Record". The same with IsAdded False gives
            ' "".
            Dim DispName As String = GetDisplayName()
            If (DispName = "") Then
                If LKViewModel Is Nothing Then
                    DispName = CoreFunctions.IIf(ExamBoardName Is Nothing, "", ExamBoardName)
                    If DispName = "" Then
                        If Not ItemModel Is Nothing Then
                            If ItemModel.IsAdded Then
                                DispName = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    DispName = LKViewModel.DisplayName
                End If
            End If
            Return DispName
        End Get
    End Property

    ''' <summary>
    ''' Created in DefineDependantViewModels and filled from ItemModel.ExamBoardGradeModels by
    ''' LoadLinkedTables.
    ''' </summary>
    Public Property ExamBoardGradeViewModelCollection As ExamBoardGradeViewModelCollection
    Public Property CurrentExamBoardGradeViewModel As ExamBoardGradeViewModel
        Get
            Return m_CurrentExamBoardGradeViewModel
        End Get
        Set(value As ExamBoardGradeViewModel)
            ' The property name passed to ChangePropertyValue is empty, so the notification for
            ' this property is raised explicitly when the value actually changed.
            If ChangePropertyValue(m_CurrentExamBoardGradeViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentExamBoardGradeViewModel))
            End If
        End Set
    End Property
    Private m_CurrentExamBoardGradeViewModel As ExamBoardGradeViewModel

    ''' <summary>
    ''' Created alongside the grade collection and filled from ItemModel.ExamBoardCentreModels.
    ''' </summary>
    Public Property ExamBoardCentreViewModelCollection As ExamBoardCentreViewModelCollection
    Public Property CurrentExamBoardCentreViewModel As ExamBoardCentreViewModel
        Get
            Return m_CurrentExamBoardCentreViewModel
        End Get
        Set(value As ExamBoardCentreViewModel)
            If ChangePropertyValue(m_CurrentExamBoardCentreViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentExamBoardCentreViewModel))
            End If
        End Set
    End Property
    Private m_CurrentExamBoardCentreViewModel As ExamBoardCentreViewModel

    ''' <summary>
    ''' A user-code width is used only when positive; zero or a negative value gives 800. The hook
    ''' is called twice when it supplies a value.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with 300 as the fallback height.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 300
        End Get
    End Property

    Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKExamBoardViewModel)
    ''' <summary>
    ''' Typed access to the base class's LKViewModel, which the ExamBoard and ExamBoardName getters
    ''' fall back to when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKExamBoardViewModel As LKExamBoardViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    'Constructors
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Without an explicit view model, the parent record card doubles as ParentViewModel.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    'Methods
    Public Overrides Sub DefineDependantViewModels()

        ' Both child collections use this record as parent record card and parent view model, and
        ' both route list changes to the same LinkedTable_CollectionChanged handler.
        ExamBoardGradeViewModelCollection = New ExamBoardGradeViewModelCollection(Me, ParentContainerViewModel, Me, True)
        AddHandler ExamBoardGradeViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

        ExamBoardCentreViewModelCollection = New ExamBoardCentreViewModelCollection(Me, ParentContainerViewModel, Me, True)
        AddHandler ExamBoardCentreViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

    End Sub

    'Overridable Methods

    Protected Overrides Function SetLookupValues() As Boolean
        ' Always reports success. Its only work is emptying both child lists, so the collections
        ' must already be defined.
        SetLookupValues = True

        ExamBoardGradeViewModelCollection.ClearCollection()
        ExamBoardCentreViewModelCollection.ClearCollection()
    End Function

    Protected Overrides Sub ClearDependencyLists()

        ' Throws if DefineDependantViewModels has not yet created the collections, since no null
        ' check guards them here.
        ExamBoardGradeViewModelCollection.ClearCollection()
        ExamBoardCentreViewModelCollection.ClearCollection()
    End Sub

    Protected Overrides Sub LoadLinkedTables()

        ' The null checks make each load a no-op for a collection that was never defined.
        ' ItemModel must be loaded, because its child model lists are read unconditionally.
        If Not ExamBoardGradeViewModelCollection Is Nothing Then ExamBoardGradeViewModelCollection.LoadDependantList(ItemModel.ExamBoardGradeModels)
        If Not ExamBoardCentreViewModelCollection Is Nothing Then ExamBoardCentreViewModelCollection.LoadDependantList(ItemModel.ExamBoardCentreModels)
    End Sub

    Public Function AddExamBoardGrade() As ExamBoardGradeViewModel
        ' The model creates the child record first, then the collection wraps it in a view model,
        ' and the parent is marked modified.
        Dim Mdl = ItemModel.AddExamBoardGrade()
        Dim vm = ExamBoardGradeViewModelCollection.Add(Mdl)
        Modified = True
        Return vm
    End Function

    Public Function AddExamBoardCentre() As ExamBoardCentreViewModel
        ' Same sequence as AddExamBoardGrade, for the centre child list.
        Dim Mdl = ItemModel.AddExamBoardCentre()
        Dim vm = ExamBoardCentreViewModelCollection.Add(Mdl)
        Modified = True
        Return vm
    End Function

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routes through the ExamBoard setter, so change notification and PropertyModified happen
        ' as for a user edit.
        ExamBoard = ID
    End Sub

    Public Shared ReadOnly Property ExamBoardViewModel_DesignMode As ExamBoardViewModel
        Get
            ' Builds an instance with an empty model and an empty lookup row, so designer bindings
            ' resolve without any server call.
            Dim vm = New ExamBoardViewModel
            vm.ItemModel = New ExamBoardModel
            Dim lk = New LKExamBoardModel
            vm.LKViewModel = New LKExamBoardViewModel With {
                .LKExamBoardModel = lk
            }
            Return vm
        End Get
    End Property

    Public ReadOnly Property Grade_Label As String
        Get
            ' Unlike the field labels, these use Language.GetLanguageString keyed by the
            ' property's own name, with no user-code hook.
            Return Language.GetLanguageString(NameOf(Grade_Label), "Grade")
        End Get
    End Property

    Public ReadOnly Property AvaliableGrades_Label As String
        Get
            Return Language.GetLanguageString(NameOf(AvaliableGrades_Label), "Available Grades")
        End Get
    End Property

    Public Overrides Sub BeforeGetItem()
        ' GetItem stores its mask argument and then calls this, so with this override the proxy
        ' fetch at GetItem always uses mask 1 whatever the caller passed.
        IncludeDependantsMask = 1
    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems first, then a separator and the two grade buttons are
        ' appended. ButtonPath holds path geometry for each button's icon. Each button's
        ' visibility is re-evaluated through ShowToolBarTool.
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(
             New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator}
         )
        ToolBarItems.Add(
             New ToolBarItem With {.ToolBarItemKey = "AddGrade", .ToolBarToolTip = "Add Grade", .ButtonPath = "M1.5599976,19.225006L13.84201,19.225006 13.787018,19.369003C13.364014,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.364014,25.608002 13.787018,26.761002L13.84201,26.904999 1.5599976,26.904999C0.69900513,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69900513,19.225006,1.5599976,19.225006z M22.575012,17.796997L22.575012,21.979004 18.393005,21.979004 18.393005,24.630005 22.575012,24.630005 22.575012,28.811996 25.226013,28.811996 25.226013,24.630005 29.40802,24.630005 29.40802,21.979004 25.226013,21.979004 25.226013,17.796997z M23.894012,14.957993C28.371002,14.957993 32,18.585999 32,23.065002 32,27.539001 28.371002,31.169998 23.894012,31.169998 19.416992,31.169998 15.787994,27.539001 15.787994,23.065002 15.787994,18.585999 19.416992,14.957993 23.894012,14.957993z M1.5599976,9.5269928L23.382019,9.5269928C24.243011,9.5269928,24.94101,10.225006,24.94101,11.085007L24.94101,12.354004 24.720001,12.335007C24.446991,12.313995 24.171997,12.302994 23.894012,12.302994 20.186005,12.302994 16.908997,14.188995 14.973999,17.052002L14.876007,17.203995 1.5599976,17.203995C0.69900513,17.203995,0,16.505997,0,15.645004L0,11.085007C0,10.225006,0.69900513,9.5269928,1.5599976,9.5269928z M4.5920105,2.0679932C3.6170044,2.0679932 2.821991,2.8619995 2.821991,3.8379974 2.821991,4.8159943 3.6170044,5.6080017 4.5920105,5.6080017 5.5679932,5.6080017 6.3619995,4.8159943 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.5920105,2.0679932z M1.5599976,0L23.382019,0C24.243011,0,24.94101,0.69799805,24.94101,1.5579987L24.94101,6.1199951C24.94101,6.9819946,24.243011,7.6779938,23.382019,7.6779938L1.5599976,7.6779938C0.69900513,7.6779938,0,6.9819946,0,6.1199951L0,1.5579987C0,0.69799805,0.69900513,0,1.5599976,0z",
                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddGrade")}
         )
        ToolBarItems.Add(
             New ToolBarItem With {.ToolBarItemKey = "RemoveGrade", .ToolBarToolTip = "Remove Grade", .ButtonPath = "M1.5599976,19.225006L13.84198,19.225006 13.786987,19.367996C13.363953,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.363953,25.608002 13.786987,26.761002L13.84198,26.904999 1.5599976,26.904999C0.69897461,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69897461,19.225006,1.5599976,19.225006z M20.942993,18.473007L19.06897,20.348007 22.026001,23.304993 19.06897,26.261993 20.942993,28.136002 23.901001,25.179001 26.857971,28.136002 28.731995,26.261993 25.774963,23.304993 28.731995,20.348007 26.857971,18.473007 23.901001,21.429993z M23.893982,14.957993C28.370972,14.957993 32,18.585999 32,23.065002 32,27.539001 28.370972,31.169998 23.893982,31.169998 19.416992,31.169998 15.787964,27.539001 15.787964,23.065002 15.787964,18.585999 19.416992,14.957993 23.893982,14.957993z M1.5599976,9.5269928L23.381958,9.5269928C24.242981,9.5269928,24.940979,10.225006,24.940979,11.085007L24.940979,12.354004 24.720947,12.334C24.447998,12.313004 24.171997,12.302994 23.893982,12.302994 20.185974,12.302994 16.908997,14.188995 14.973999,17.052002L14.875977,17.205002 1.5599976,17.205002C0.69897461,17.205002,0,16.507004,0,15.645004L0,11.085007C0,10.225006,0.69897461,9.5269928,1.5599976,9.5269928z M4.59198,2.0679932C3.6170044,2.0679932 2.8219604,2.8619995 2.8219604,3.8379974 2.8219604,4.8150024 3.6170044,5.6069946 4.59198,5.6069946 5.5679932,5.6069946 6.3619995,4.8150024 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.59198,2.0679932z M1.5599976,0L23.381958,0C24.242981,0,24.940979,0.69799805,24.940979,1.5579987L24.940979,6.1199951C24.940979,6.9810028,24.242981,7.6779938,23.381958,7.6779938L1.5599976,7.6779938C0.69897461,7.6779938,0,6.9810028,0,6.1199951L0,1.5579987C0,0.69799805,0.69897461,0,1.5599976,0z",
                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveGrade")}
         )
        Return ToolBarItems

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base answer is kept for every key except the two grade buttons, and for those it is
        ' replaced. Because the result is Boolean?, an unknown key passes through whatever the
        ' base returned, including Nothing.
        Dim res As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        Select Case ToolBarItemKey
            Case "AddGrade"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                    res = True
                Else
                    res = False
                End If
            Case "RemoveGrade"
                ' Removing needs both editing mode and a selected grade in the grade list.
                ' Example: editing with no row selected hides the button.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing AndAlso Not ExamBoardGradeViewModelCollection.CurrentListViewModel Is Nothing Then
                    res = True
                Else
                    res = False
                End If
        End Select

        Return res
    End Function

    'async functions

    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored on the view model first, because the parameterless overload reads
        ' Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Threading.Tasks.Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base decides no refresh is needed, an empty reply is returned and nothing is
        ' loaded.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If

        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()

        Dim ExamBoardProxy = New ExamBoardProxy
        ' The fetch uses the mask as left by BeforeGetItem, not necessarily the argument.
        Dim ModelReplyContext = Await ExamBoardProxy.GetExamBoardAsync(ID, Me.IncludeDependantsMask, False)
        If ModelReplyContext.Success Then
            ' A successful call that returns no model becomes a failure, e.g. "ExamBoard with ID
            ' <guid> not found", and the existing ItemModel is left untouched.
            If ModelReplyContext.Model Is Nothing Then
                ModelReplyContext.ResultInformation = ""
                ModelReplyContext.Success = False
                ModelReplyContext.ErrorContext = New ErrorContext(String.Format("ExamBoard with ID {0} not found", ID), "", "")
                Return ModelReplyContext.ToServerReplyContext()
            End If

            ' Order matters: the model is assigned before LoadLinkedTables reads its child lists.
            ' AfterGetItem then runs. RaisePropertyChanged("") refreshes every binding, and
            ' Modified is cleared last so the freshly loaded record starts unmodified.
            ItemModel = ModelReplyContext.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            Modified = False
        End If
        Return ModelReplyContext.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' The lookup row is fetched only once. Later calls return an empty reply, and a failed
        ' fetch leaves LKViewModel Nothing and returns the failure unchanged.
        If LKViewModel Is Nothing Then
            Using ExamBoardProxy As New ExamBoardProxy
                Dim LKExamBoardList = Await ExamBoardProxy.ExamBoardLookupItemAsync(ID, False)
                If LKExamBoardList.Success Then
                    LKViewModel = New LKExamBoardViewModel With {.LKExamBoardModel = LKExamBoardList.Model}
                    Await LoadLookups()
                End If
                Return LKExamBoardList
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage runs only if the previous reply succeeded: OKToSave, BeforeUpdateUserCode,
        ' the proxy update, then AfterUpdateUserCode. The last reply is returned.
        Dim Reply As ServerReplyContext = OKToSave()

        If Reply.Success Then
            ' Paired with EndScreenUpdate below, which runs whenever OKToSave passed, even if a
            ' later stage fails.
            StartScreenUpdate("Updating " & DisplayName, 0)
            Reply = Await BeforeUpdateUserCode()

            If Reply.Success Then
                Dim ExamBoardProxy = New ExamBoardProxy
                ' With no added, modified or deleted state the server is not called, and Save
                ' returns the BeforeUpdateUserCode reply.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' One stage is registered and one unit of progress recorded around the single
                    ' server update.
                    UpdateStages += 1
                    Reply = Await ExamBoardProxy.UpdateExamBoardAsync(ItemModel, False)
                    UpdateProgress += 1
                    If Reply.Success Then
                        Dim LKExamBoardViewModelCollection As LKExamBoardViewModelCollection = Nothing
                        ' The console's lookup list is used only when its current collection holds
                        ' exam board lookups; otherwise it stays Nothing, and the list and child
                        ' lookup refresh below is skipped.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKExamBoardViewModelCollection Then
                            LKExamBoardViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        Reply = Await AfterUpdateUserCode()
                        If Reply.Success Then
                            Modified = False
                            ' Runs after Modified is cleared and before AcceptAllChanges, while
                            ' the model's Was* flags still describe this save.
                            Await UpdateLKData(ExamBoardProxy, LKExamBoardViewModelCollection)
                            If Not LKExamBoardViewModelCollection Is Nothing Then
                                LKExamBoardViewModelCollection.RefreshLookupList()

                                Dim ExamBoardGradeProxy = New ExamBoardGradeProxy
                                ' Only children in the filtered list that have a model push their
                                ' lookup data, all through one shared proxy; the dependant list is
                                ' then refreshed.
                                For Each ChildViewModel In ExamBoardGradeViewModelCollection.vmFilteredList
                                    If Not ChildViewModel.ItemModel Is Nothing Then
                                        Await ChildViewModel.UpdateLKData(ExamBoardGradeProxy)
                                    End If
                                Next
                                ExamBoardGradeViewModelCollection.RefreshDependantList()

                                Dim ExamBoardCentreProxy = New ExamBoardCentreProxy
                                For Each ChildViewModel In ExamBoardCentreViewModelCollection.vmFilteredList
                                    If Not ChildViewModel.ItemModel Is Nothing Then
                                        Await ChildViewModel.UpdateLKData(ExamBoardCentreProxy)
                                    End If
                                Next
                                ExamBoardCentreViewModelCollection.RefreshDependantList()
                            End If
                            RaisePropertyChanged(NameOf(LKViewModel))

                            ' Accepting the model's changes is the final step, after the lookup
                            ' and sync updates have read its state.
                            ItemModel.AcceptAllChanges()
                        End If

                    End If
                End If
            End If
            EndScreenUpdate()
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Keeps the sync store and an optional lookup list in step with the saved record. Added or
    ''' modified records send a sync model built from current property values and then re-read the
    ''' lookup row. A new record's row is appended to the list, and an existing one has its
    ''' LKExamBoardModel replaced in place, matched by ID.
    ''' </summary>
    Public Async Function UpdateLKData(ExamBoardProxy As ExamBoardProxy, LKExamBoardViewModelCollection As LKExamBoardViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim vmLK As syncExamBoardModel = New syncExamBoardModel()
            vmLK.ExamBoard = ExamBoard
            vmLK.ExamBoardName = ExamBoardName
            vmLK.Archive = Archive

            Await ExamBoardProxy.UpdateExamBoardToSyncAsync(True, vmLK, False)
            If Not LKExamBoardViewModelCollection Is Nothing Then
                Dim vmLookupModel = Await ExamBoardProxy.ExamBoardLookupItemAsync(ExamBoard, False)
                If vmLookupModel.Success AndAlso Not vmLookupModel.Model Is Nothing Then
                    Dim LKModel As LKExamBoardModel = vmLookupModel.Model

                    If ItemModel.WasAdded Then
                        ' A missing inner list is tolerated only when appending; the modify and
                        ' delete paths read vmLK directly.
                        If Not LKExamBoardViewModelCollection.vmLK Is Nothing Then
                            LKExamBoardViewModelCollection.vmLK.Add(New LKExamBoardViewModel() With {.LKExamBoardModel = LKModel})
                        End If
                    Else
                        Dim LKExamBoardViewModel = LKExamBoardViewModelCollection.vmLK.Where(Function(lk) lk.ID = ExamBoard).FirstOrDefault
                        If Not LKExamBoardViewModel Is Nothing Then
                            LKExamBoardViewModel.LKExamBoardModel = LKModel
                        End If
                    End If
                End If

            End If

        ElseIf ItemModel.WasDeleted Then
            ' A deleted record is removed from the lookup list first, and the sync store then gets
            ' a delete for the same key.
            Dim vmLK As LKExamBoardViewModel = Nothing
            If Not LKExamBoardViewModelCollection Is Nothing Then
                vmLK = LKExamBoardViewModelCollection.vmLK.Where(Function(lk) lk.ID = ExamBoard).FirstOrDefault
                Dim LKModel = vmLK.LKExamBoardModel
                LKExamBoardViewModelCollection.vmLK.Remove(vmLK)
            End If
            Await ExamBoardProxy.DeleteExamBoardToSyncAsync(True, ExamBoard, False)
        End If
    End Function

    ''' <summary>
    ''' Same sync-store update without touching any lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(ExamBoardProxy As ExamBoardProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim vmLK As syncExamBoardModel = New syncExamBoardModel()
            vmLK.ExamBoard = ExamBoard
            vmLK.ExamBoardName = ExamBoardName
            vmLK.Archive = Archive

            Await ExamBoardProxy.UpdateExamBoardToSyncAsync(True, vmLK, False)

        ElseIf ItemModel.WasDeleted Then
            Await ExamBoardProxy.DeleteExamBoardToSyncAsync(True, ExamBoard, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean)
        ' No lookups are needed for this record, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Handles the two grade toolbar commands here; every other command goes to the base class.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)
        Dim sParam As String = Param
        Select Case sParam
            Case "AddGrade"
                ' A new grade is created through AddExamBoardGrade, keyed to this record's ID and
                ' given the description "New Grade". Raising vmFilteredList refreshes the bound
                ' grid.
                Dim NewVM = AddExamBoardGrade()
                NewVM.ExamBoard = ID
                NewVM.ExamBoardGradeDsc = "New Grade"
                ExamBoardGradeViewModelCollection.RaisePropertyChanged(NameOf(ExamBoardGradeViewModelCollection.vmFilteredList))
                Return New CommandReplyContext(True)
            Case "RemoveGrade"
                ' A grade still in the Adding state is deleted from the collection outright; a
                ' grade already saved is flagged Archive instead of being deleted. Either way the
                ' filtered list is re-raised.
                If ExamBoardGradeViewModelCollection.CurrentListViewModel.ObjectState = DataEnums.ObjectStateEnum.Adding Then
                    ExamBoardGradeViewModelCollection.DeleteCurrent()
                Else
                    ExamBoardGradeViewModelCollection.CurrentListViewModel.Archive = True
                End If
                ExamBoardGradeViewModelCollection.RaisePropertyChanged(NameOf(ExamBoardGradeViewModelCollection.vmFilteredList))
                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

End Class
