' Loads the rows for one owner Guid from the diary proxy and holds them as a list of item view
' models, each wrapping one model with FirstName, LastName and TeacherID. Each field also has
' label, visibility and tooltip properties. GetItemsAsync awaits the proxy call and hands the
' reply to LoadListAsync. LoadListAsync clears VmList and builds one item per model. Each item's
' constructor, given Attach True, appends the item to the collection's VmList. When an attached
' item's field is set, it marks its model, itself and its parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

#Region "Start of generated ViewModel - Diary_SelectAssociatedTeachersByTuitionApplicant"

''' <summary>
''' A <see cref="BaseViewModel"/> ViewModel for the <see cref = "Diary_SelectAssociatedTeachersByTuitionApplicantModel"/> Model
''' </summary>
''' <remarks>Assumed that a collection of this ViewModel will be a view source for a grid type control. See <see cref="Diary_SelectAssociatedTeachersByTuitionApplicantViewModelCollection"/></remarks>
Public Class Diary_SelectAssociatedTeachersByTuitionApplicantViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectAssociatedTeachersByTuitionApplicantViewModel)


    ''' <summary>
    '''   Design Time Constructor for a collection of Diary_SelectAssociatedTeachersByTuitionApplicants
    '''  </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Used when a a list the parent
    ''' In other words there is no updateable viewmodel to all the collection to Save
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' Top-level list: the parent updateable and parent view model links are cleared and the
        ' dependency flag is off, so only the container link is set. InitialiseViewModel and
        ' DefineMenuToolBar are called after the links are assigned.
        MyBase.New()
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Used to create a list of a child of an updateable Parent
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        ' Child list: when ParentViewModel is omitted it falls back to ParentUpdateableViewModel.
        ' For example, New(p, c) gives ParentUpdateableViewModel = p and ParentViewModel = p,
        ' while New(p, c, q) gives ParentViewModel = q.
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    '''   Adds a new ItemViewModel for the given Model to the Collection
    '''  </summary>
    Public Function Add(ByVal Diary_SelectAssociatedTeachersByTuitionApplicantModel As Diary_SelectAssociatedTeachersByTuitionApplicantModel) As Diary_SelectAssociatedTeachersByTuitionApplicantViewModel
        ' Attach True makes the item's constructor append it to VmList, so nothing else adds it
        ' here. The With initializer assigns the model only after the constructor has run. Unlike
        ' LoadListAsync, this does not call InitialiseDataloadAsync.
        Return New Diary_SelectAssociatedTeachersByTuitionApplicantViewModel(Me, True) With {.ItemModel = Diary_SelectAssociatedTeachersByTuitionApplicantModel}
    End Function


    ''' <summary>
    '''   Gets the items for the Diary_SelectAssociatedTeachersByTuitionApplicant of the specified Owner
    ''' 
    ''' </summary>
    ''' <param name="Owner">The owner of the items to be retrieved </param>
    ''' <returns>List of type Tortenix.Xperios.Models.Diary_SelectAssociatedTeachersByTuitionApplicantModel </returns>
    Public Async Function GetItemsAsync(ByVal Owner As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectAssociatedTeachersByTuitionApplicantModel))

        ' The list is loaded before the reply is returned, so the collection is up to date when
        ' the awaited task completes. The reply is returned even on failure, so the caller can
        ' check Success.
        Dim DiaryProxy As New DataProxy.DiaryProxy(UseMaster, False)
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectAssociatedTeachersByTuitionApplicantModel) = Await DiaryProxy.SelectAssociatedTeachersByTuitionApplicantAsync(Owner)
        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function


    ''' <summary>
    ''' Only a successful reply replaces the items. On failure the previous items stay in VmList.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectAssociatedTeachersByTuitionApplicantModel)) As Task
        If ServerReply.Success Then
            VmList.Clear()
            For Each RsltModel As Diary_SelectAssociatedTeachersByTuitionApplicantModel In ServerReply.ModelList
                ' The item is not added here because its constructor attaches it to VmList. Each
                ' item's data load is awaited in turn, so items initialise one after another.
                Dim AddedVM = New Diary_SelectAssociatedTeachersByTuitionApplicantViewModel(Me, True) With {.ItemModel = RsltModel}
                Await AddedVM.InitialiseDataloadAsync()
            Next

            ' Change notification is raised once, after all items are built, rather than once per
            ' item.
            RaisePropertyChanged(NameOf(Me.vmList))

        End If
        ' Runs whether or not the reply succeeded, so the current record is moved to the first
        ' item of whatever list is present.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function


End Class

''' <summary>
''' A <see cref="BaseViewModel"/> ViewModel for the <see cref = "Diary_SelectAssociatedTeachersByTuitionApplicantModel"/> Model
''' </summary>
''' <remarks>Not Intended to be the view Source for a grid or control, see <see cref="Diary_SelectAssociatedTeachersByTuitionApplicantViewModelCollection"/></remarks>
Public Class Diary_SelectAssociatedTeachersByTuitionApplicantViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Used by controls as the ViewSource
    ''' Reference Back to the ParentCollection
    ''' </summary>
    ''' <returns></returns>
    Public Shadows ReadOnly Property ParentCollection As Diary_SelectAssociatedTeachersByTuitionApplicantViewModelCollection
        Get
            ' A Nothing ParentListCollection (as in design mode) gives Nothing here. Any other
            ' collection type makes DirectCast throw.
            Return DirectCast(ParentListCollection, Diary_SelectAssociatedTeachersByTuitionApplicantViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The Model
    ''' </summary>
    ''' <returns></returns>
    Public Shadows Property ItemModel As Diary_SelectAssociatedTeachersByTuitionApplicantModel
        Get
            ' The model is stored in the base ItemModelBase; this property is a typed view over
            ' that same value.
            Return DirectCast(ItemModelBase, Diary_SelectAssociatedTeachersByTuitionApplicantModel)
        End Get
        Set(ByVal value As Diary_SelectAssociatedTeachersByTuitionApplicantModel)
            ItemModelBase = value
        End Set
    End Property

''' <summary>
''' In design mode the getter returns placeholder text. Otherwise it reads the model, or returns
''' Nothing when there is no model.
''' </summary>
<VSEditor("tblContact", "FirstName", MaxLength:=30)>
Public Property FirstName As String
Get
If Bootstrapper.IsDesignMode Then
Return "(FirstName Value)"
Else
If ItemModel IsNot Nothing Then Return ItemModel.FirstName
Return Nothing
End If
End Get
Set(value As String)
' A Nothing value, or a missing model, leaves everything untouched. The old value is captured
' before the change so PropertyModified receives it. MarkAsModified and Modified = True run even
' when ChangePropertyValue reports no change. The parent collection is flagged only for attached
' items.
If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
Dim PreviousDscValue As String = ItemModel.FirstName
If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then RaisePropertyChanged(NameOf(FirstName))
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(NameOf(FirstName), PreviousDscValue, True)
End If
End Set
End Property

Public ReadOnly Property FirstName_Label As String
	Get
		Dim LabelTextString  As String = ""
		' UserGetLabelDsc fills LabelTextString by reference when it returns True. Otherwise the
		' language lookup is used, with "First Name" as the default text.
		If Not UserGetLabelDsc(NameOf(FirstName), LabelTextString) Then
			LabelTextString = XperiosLanguage.GetLanguageString(NameOf(FirstName),"First Name")
		End If
		Return LabelTextString
	End Get
End Property

Public ReadOnly Property FirstName_Visible As Boolean
Get
' An explicit Allowed or Disallowed result decides the outcome. With NotDefined, a Query view
' hides an empty FirstName. Because VB compares Nothing equal to "", a Nothing name is hidden too.
' For example, Query with "" gives False, and Query with "Ann" gives True. Any other enum result
' falls through to False.
Select Case UserCodeCheckVisibility(NameOf(FirstName))
Case TortenixCoreEnums.CheckVisibilityEnum.Disallowed
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
If ViewMode = TortenixCoreEnums.ViewModeEnum.Query Then
If FirstName = "" Then
Return False
Else
Return True
End If
Else 
Return True
End If
End Select
Return False
End Get
End Property

Public ReadOnly Property FirstName_ToolTip As String
Get
Dim ToolTip As String = UserDefinedToolTip(NameOf(FirstName))
' An empty or Nothing user tooltip falls back to the fixed prompt.
If ToolTip = "" Then Return "Enter FirstName"
Return ToolTip
End Get
End Property

''' <summary>
''' Same pattern as FirstName: design-mode placeholder, length limit 30, and a model-backed getter.
''' </summary>
<VSEditor("tblContact", "LastName", MaxLength:=30)>
Public Property LastName As String
Get
If Bootstrapper.IsDesignMode Then
Return "(LastName Value)"
Else
If ItemModel IsNot Nothing Then Return ItemModel.LastName
Return Nothing
End If
End Get
Set(value As String)
' Same guard and ordering as the FirstName setter. Nothing values and a missing model are ignored.
If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
Dim PreviousDscValue As String = ItemModel.LastName
If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then RaisePropertyChanged(NameOf(LastName))
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(NameOf(LastName), PreviousDscValue, True)
End If
End Set
End Property

Public ReadOnly Property LastName_Label As String
	Get
		Dim LabelTextString  As String = ""
		If Not UserGetLabelDsc(NameOf(LastName), LabelTextString) Then
			LabelTextString = XperiosLanguage.GetLanguageString(NameOf(LastName),"Last Name")
		End If
		Return LabelTextString
	End Get
End Property

Public ReadOnly Property LastName_Visible As Boolean
Get
' Same rule as FirstName: in a Query view with NotDefined, an empty or Nothing LastName is hidden.
Select Case UserCodeCheckVisibility(NameOf(LastName))
Case TortenixCoreEnums.CheckVisibilityEnum.Disallowed
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
If ViewMode = TortenixCoreEnums.ViewModeEnum.Query Then
If LastName = "" Then
Return False
Else
Return True
End If
Else 
Return True
End If
End Select
Return False
End Get
End Property

Public ReadOnly Property LastName_ToolTip As String
Get
Dim ToolTip As String = UserDefinedToolTip(NameOf(LastName))
If ToolTip = "" Then Return "Enter LastName"
Return ToolTip
End Get
End Property

<VSEditor("tblContact", "TeacherID")>
Public Property TeacherID As System.Guid
Get
' With no model, Return Nothing yields the default Guid, the same value the design-mode branch
' produces.
If Bootstrapper.IsDesignMode Then
Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
If ItemModel IsNot Nothing Then Return ItemModel.TeacherID
Return Nothing
End If
End Get
Set(value As System.Guid)
' No Nothing check on value, because a Guid is a value type. Only a missing model stops the
' update.
If ItemModel IsNot Nothing Then
Dim PreviousDscValue As System.Guid = ItemModel.TeacherID
If ChangePropertyValue(ItemModel.TeacherID, value, NameOf(TeacherID)) Then RaisePropertyChanged(NameOf(TeacherID))
ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(NameOf(TeacherID), PreviousDscValue, True)
End If
End Set
End Property

Public ReadOnly Property TeacherID_Label As String
	Get
		Dim LabelTextString  As String = ""
		If Not UserGetLabelDsc(NameOf(TeacherID), LabelTextString) Then
			LabelTextString = XperiosLanguage.GetLanguageString(NameOf(TeacherID),"Teacher ID")
		End If
		Return LabelTextString
	End Get
End Property

Public ReadOnly Property TeacherID_Visible As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(TeacherID))
Case TortenixCoreEnums.CheckVisibilityEnum.Disallowed
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
' Unlike the name fields, TeacherID stays visible in every view mode when NotDefined; its value is
' not checked.
Select Case ViewMode
Case Else
Return True
End Select
End Select
Return False
End Get
End Property

Public ReadOnly Property TeacherID_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip(NameOf(TeacherID))
		If ToolTip = "" Then Return "Enter TeacherID"
		Return ToolTip
	End Get
End Property

    ''' <summary>
    ''' Both parent links are read through ParentCollection, so an item that was never linked to a
    ''' collection reports Nothing for them.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, IUpdateableViewModel)
            End If
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return DirectCast(ParentCollection.ParentContainerViewModel, IContainerViewModel)
            End If
        End Get

    End Property
    ''' <summary>
    ''' Used to Create a RowItemViewModel from the View Collection. 
    ''' Automatically adds the ViewModel to the supplied collection
    ''' </summary>
    ''' <param name="ParentCollection"></param>
    ''' <remarks>Used to create a new Diary_SelectAssociatedTeachersByTuitionApplicant or one from a query of all Diary_SelectAssociatedTeachersByTuitionApplicants on the server</remarks>
    Public Sub New(ByVal ParentCollection As Diary_SelectAssociatedTeachersByTuitionApplicantViewModelCollection, ByVal Attach As Boolean)
        ' In design mode the item is neither linked to nor added to the collection. ItemTypeDsc
        ' and initialisation still run. With Attach False the item is linked but not added to
        ' VmList, and its setters do not flag the collection as modified.
        MyBase.New()

        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "Diary_SelectAssociatedTeachersByTuitionApplicants"
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Shared ReadOnly Property Diary_SelectAssociatedTeachersByTuitionApplicantViewModel_DesignMode() As Diary_SelectAssociatedTeachersByTuitionApplicantViewModel
        Get
            ' The design instance gets a new empty model, and its properties return placeholders
            ' while design mode is on. Outside design mode it attaches to a new collection created
            ' just for it.
            Dim DesignInstance As New Diary_SelectAssociatedTeachersByTuitionApplicantViewModel(New Diary_SelectAssociatedTeachersByTuitionApplicantViewModelCollection, True)
            Dim DesignModel As New Diary_SelectAssociatedTeachersByTuitionApplicantModel
            DesignInstance.ItemModelBase = DesignModel
            Return DesignInstance
        End Get
    End Property

End Class
#End Region 'End of generated ViewModel 
