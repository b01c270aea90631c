' Wraps one exam board centre record for data binding and loads and saves it through
' ExamBoardCentreProxy. Each data property reads from the loaded item model when there is one,
' falls back to the lookup view model when there is not, and writes only to the item model,
' marking the item and any attached parent collection as modified. GetItemAsync first asks the
' base whether a refresh is needed, loads lookups only for standalone items, fetches the model and
' runs the after-load hooks. SaveDataAsync runs the before-update hook, the proxy update and the
' after-update hook in order, stopping at the first failure, then pushes a sync copy or delete.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Public Class ExamBoardCentreViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Typed view of the base's ParentListCollection; it is Nothing when the item was built without
    ''' a collection, which the constructor allows.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ExamBoardCentreViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, ExamBoardCentreViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase; CType raises InvalidCastException if the base holds a model of
    ''' another type.
    ''' </summary>
    Public Overloads Property ItemModel() As ExamBoardCentreModel
        Get
            Return CType(MyBase.ItemModelBase, ExamBoardCentreModel)
        End Get
        Set(ByVal Value As ExamBoardCentreModel)
            MyBase.ItemModelBase = Value
        End Set
    End Property

#Region "Properties"
    ''' <summary>
    ''' The getter checks in a fixed order: design mode, then the item model, then the lookup view
    ''' model, and with neither present it returns Nothing, which for a Boolean is False.
    ''' </summary>
    <Core.VSEditor("tblExamBoardCentre", "Archive")>
    Public Property Archive() As Boolean

        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.Archive
            ElseIf Not LKExamBoardCentreViewModel Is Nothing Then
                Return LKExamBoardCentreViewModel.GetValue(Of Boolean)("Archive")
            End If
            Return Nothing

        End Get
        Set(ByVal Value As Boolean)
            If ItemModel Is Nothing Then
                Return
            End If
            ' Keeps the value from before the change so PropertyModified receives both the old and
            ' the new value.
            Dim e As Boolean = Me.ItemModel.Archive
            If ChangePropertyValue(Of Boolean)(ItemModel.Archive, Value, NameOf(Archive)) Then
                RaisePropertyChanged(NameOf(Archive))
            End If
            ' The modification flags are set whether or not ChangePropertyValue reported a change,
            ' so assigning the same value still marks the item as modified, and also its parent
            ' collection when attached.
            ItemModel.MarkAsModified()
            ' Detached items may have no collection, so the parent is flagged only when Attached
            ' is True.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(Archive), e, True)
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim labelText As String = ""
            ' UserGetLabelDsc fills labelText and reports whether user code supplied a label; on
            ' False the language string keyed "Archive" is used, with its default text as
            ' fallback.
            If Not UserGetLabelDsc(NameOf(Archive), labelText) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final, Notspecified falls through to the
            ' view-mode check and then defaults to visible, and any other value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            ' An empty user tooltip means none was defined, so the language string for the tooltip
            ' key is returned.
            Dim TooltipText As String = UserDefinedToolTip(NameOf(Archive))
            If TooltipText = "" Then
                Return XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return TooltipText
        End Get
    End Property

    <Core.VSEditor("tblExamBoardCentre", "ExamBoard")>
    Public Property [ExamBoard]() As System.Guid

        Get

            ' Design mode gets a fixed sample value so designers can render the field without a
            ' model or a server.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.ExamBoard
            ElseIf Not LKExamBoardCentreViewModel Is Nothing Then
                Return LKExamBoardCentreViewModel.GetValue(Of System.Guid)("ExamBoard")
            End If
            Return Nothing

        End Get
        Set(ByVal Value As System.Guid)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim e As System.Guid = Me.ItemModel.ExamBoard
            If ChangePropertyValue(Of System.Guid)(ItemModel.ExamBoard, Value, NameOf(ExamBoard)) Then
                RaisePropertyChanged(NameOf(ExamBoard))
                ' A change of exam board also notifies bindings on the dependent
                ' ExamBoard_ExamBoardLK property so they refresh together.
                RaisePropertyChanged("ExamBoard_ExamBoardLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(ExamBoard), e, True)
        End Set
    End Property

    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc(NameOf([ExamBoard]), labelText) Then
                Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ExamBoard]))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ToolTip As String
        Get
            Dim TooltipText As String = UserDefinedToolTip(NameOf([ExamBoard]))
            If TooltipText = "" Then
                Return XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
            End If
            Return TooltipText
        End Get
    End Property

    <Core.VSEditor("tblExamBoardCentre", "ExamBoardCentre")>
    Public Property [ExamBoardCentre]() As System.Guid

        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.ExamBoardCentre
            ElseIf Not LKExamBoardCentreViewModel Is Nothing Then
                ' In the lookup the record key is read from the "ID" column, not from a column
                ' named after this property.
                Return LKExamBoardCentreViewModel.GetValue(Of System.Guid)("ID")
            End If
            Return Nothing

        End Get
        Set(ByVal Value As System.Guid)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim e As System.Guid = Me.ItemModel.ExamBoardCentre
            If ChangePropertyValue(Of System.Guid)(ItemModel.ExamBoardCentre, Value, NameOf(ExamBoardCentre)) Then
                RaisePropertyChanged(NameOf(ExamBoardCentre))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(ExamBoardCentre), e, True)
        End Set
    End Property

    Public ReadOnly Property ExamBoardCentre_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc(NameOf([ExamBoardCentre]), labelText) Then
                Return XperiosLanguage.GetLanguageString("ExamBoardCentre", "Exam Board Centre")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ExamBoardCentre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ExamBoardCentre]))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamBoardCentre_ToolTip As String
        Get
            Dim TooltipText As String = UserDefinedToolTip(NameOf([ExamBoardCentre]))
            If TooltipText = "" Then
                Return XperiosLanguage.GetLanguageString("ExamBoardCentre_ToolTip", "Enter Exam Board Centre")
            End If
            Return TooltipText
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 100 is declared on the attribute; the setter itself does not check length.
    ''' </summary>
    <Core.VSEditor("tblExamBoardCentre", "ExamBoardCentreDsc", MaxLength:=100)>
    Public Property ExamBoardCentreDsc() As String

        Get

            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardCentreDsc Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.ExamBoardCentreDsc
            ElseIf Not LKExamBoardCentreViewModel Is Nothing Then
                Return LKExamBoardCentreViewModel.GetValue(Of String)("ExamBoardCentreDsc")
            End If
            Return Nothing

        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing is ignored and keeps the previous description; to clear the text,
            ' assign an empty string.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then
                Return
            End If
            Dim e As String = Me.ItemModel.ExamBoardCentreDsc
            If ChangePropertyValue(Of String)(ItemModel.ExamBoardCentreDsc, Value, NameOf(ExamBoardCentreDsc)) Then
                RaisePropertyChanged(NameOf(ExamBoardCentreDsc))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(ExamBoardCentreDsc), e, True)
        End Set
    End Property

    Public ReadOnly Property ExamBoardCentreDsc_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc(NameOf(ExamBoardCentreDsc), labelText) Then
                Return XperiosLanguage.GetLanguageString("ExamBoardCentreDsc", "Exam Board Centre")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ExamBoardCentreDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ExamBoardCentreDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.Details
                            ' In Details mode an empty description is hidden; VB string comparison
                            ' treats Nothing as equal to "", so a Nothing description gives True
                            ' for the comparison and the field returns False.
                            Return IIf(ExamBoardCentreDsc = "", False, True)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamBoardCentreDsc_ToolTip As String
        Get
            Dim TooltipText As String = UserDefinedToolTip(NameOf(ExamBoardCentreDsc))
            If TooltipText = "" Then
                Return XperiosLanguage.GetLanguageString("ExamBoardCentreDsc_ToolTip", "Enter Exam Board Centre")
            End If
            Return TooltipText
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base's LKViewModel; it is Nothing until a lookup view model is passed to
    ''' the constructor or created by InitLookupViewModel.
    ''' </summary>
    Public ReadOnly Property LKExamBoardCentreViewModel() As LKExamBoardCentreViewModel
        Get
            Return CType(MyBase.LKViewModel, LKExamBoardCentreViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The root comes from the parent collection, so a standalone item reports no root view model.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Base fields are set before the item is added to VmList and before InitialiseViewModel runs,
    ''' so both see a fully wired instance. Passing Attach as True with a Nothing collection raises
    ''' NullReferenceException when the item is added.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ExamBoardCentreViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        MyBase.ParentListCollection = ParentCollection
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        MyBase.LKViewModel = LKViewModel
        MyBase.Attached = Attach

        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ExamBoardCentres"
        ' Runs last, after the parent, model, lookup and ItemTypeDsc have all been set.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Creates a lookup view model over a new, empty lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim Model As New LKExamBoardCentreModel()
        Me.LKViewModel = New LKExamBoardCentreViewModel() With {
            .LKExamBoardCentreModel = Model
        }
    End Sub

    ''' <summary>
    ''' Goes to the server only when no item model is loaded; otherwise it returns a new reply and
    ''' leaves the current model as it is.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await Me.GetItemAsync()
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Reloads by the current ExamBoardCentre key. With no item model, that key comes from the
    ''' lookup's "ID" value, so an item known only through its lookup can be loaded in full.
    ''' </summary>
    Public Overloads Overrides Async Function GetItemAsync(ByVal Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.ExamBoardCentre, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, ByVal Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is kept on the instance before the update check, so later base calls can read
        ' the requested dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base reports that no update is required, a new reply is returned and the
        ' current model is kept.
        If Not Await MyBase.UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        'Lookups are stored and loaded as part of the business layer. This is not the most efficient solution, but means that lookups
        'can be retrieved fully normalized from a sinlge source. This process is handled in the LoadLookupsAsync function.
        If ParentCollection Is Nothing Then
            ' Only a standalone item loads its own lookups; items in a collection skip this step.
            Dim LookupLoad As Task(Of Boolean) = LoadLookupsAsync()
            LookupsLoaded = Await LookupLoad
        End If
        MyBase.BeforeGetItem()
        ' UseMaster is handed to the proxy, so its value picks the data source for this fetch.
        Dim dobj As New ExamBoardCentreProxy(UseMaster)
        Dim ItemTask As Task(Of ServerModelReplyContext(Of ExamBoardCentreModel)) = dobj.GetExamBoardCentreModelAsync(ID)
        Dim ModelReply As ServerModelReplyContext(Of ExamBoardCentreModel) = Await ItemTask
        If ModelReply.Success = True Then
            ' A successful reply with no model is turned into a failure whose message includes the
            ' requested ID, so callers can treat a missing record like any other error.
            If ModelReply.Model Is Nothing Then
                ModelReply.ResultInformation = ""
                ModelReply.Success = False
                ModelReply.ErrorContext = New ErrorContext($"ExamBoardCentre with ID {ID} not found", "", "")
                Return ModelReply.ToServerReplyContext()
            End If
            ' The model is assigned before the linked-table load and the after-load hook so both
            ' work on it, and Modified is cleared only after them so a fresh load is never left
            ' dirty by those steps.
            ItemModel = ModelReply.Model
            Dim res As ServerReplyContext = Await LoadLinkedTablesAsync()
            Dim res1 As ServerReplyContext = Await AfterGetItemAsync()
            Modified = False
        End If
        ' On a failed reply the previous item model stays in place and the reply is passed on as
        ' it came.
        Return ModelReply.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' This record has no linked tables, so there is nothing to load and a new reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Each step returns its reply at once if it fails, so Modified stays True and the sync step is
    ''' skipped whenever a hook or the update fails.
    ''' </summary>
    Public Overloads Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext

        Reply = Await BeforeUpdateUserCodeAsync()
        If Reply.Success = False Then Return Reply
        Dim dobj As New ExamBoardCentreProxy(UseMaster)
        Reply = Await dobj.UpdateExamBoardCentreModelAsync(ItemModel)
        If Reply.Success = False Then Return Reply
        Reply = Await AfterUpdateUserCodeAsync()
        If Reply.Success = False Then Return Reply
        Modified = False

        ' Sync runs only after a successful save, and its outcome does not change the reply
        ' returned to the caller.
        Await UpdateLKDataAsync(dobj)

        Return Reply
    End Function

    Public Async Function UpdateLKDataAsync(ExamBoardCentreProxy As ExamBoardCentreProxy) As Task
        ' An added or modified model sends a full copy for sync, a deleted one sends a delete by
        ' key, and any other state sends nothing. ItemModel must be loaded here, since it is
        ' dereferenced without a check.
        If ItemModel.WasAddedOrModified() Then

            ' The copy is built from the view-model properties, which outside design mode read
            ' straight from ItemModel.
            Dim SyncModel As ExamBoardCentreModel = New ExamBoardCentreModel With {
                .ExamBoardCentre = ExamBoardCentre,
                .ExamBoardCentreDsc = ExamBoardCentreDsc,
                .ExamBoard = ExamBoard,
                .Archive = Archive
            }
            Await ExamBoardCentreProxy.UpdateExamBoardCentreToSyncAsync(True, SyncModel)
        ElseIf ItemModel.WasDeleted() Then
            Await ExamBoardCentreProxy.DeleteExamBoardCentreToSyncAsync(True, ExamBoardCentre)
        End If
    End Function

    ''' <summary>
    ''' This record has no lookups to fetch, so the flag is set and True is returned from an already
    ''' completed task.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function
End Class
