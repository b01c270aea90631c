' Wraps the results of a school search for data binding. The collection asks
' SchoolProxy.FindSchoolsAsync for schools matching a town and name filter, clears its list, and
' builds one item view model per returned model; each item's constructor adds it to the list. Each
' item exposes ContactName, SchoolID and Town by reading and writing its ItemModel, and has label,
' visibility and tooltip properties for each field that check user overrides first. An edit flags
' the model and the item as modified, and also the collection when the item is attached. Items
' reach the parent and container view models through ParentCollection, so outside design mode an
' item needs its collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class School_FindSchoolsViewModelCollection
	Inherits ListBaseViewModelCollection(Of School_FindSchoolsViewModel)

    ''' <summary>
    ''' Sets no parent links and does not call InitialiseViewModel or DefineMenuToolBar; the
    ''' design-mode property below uses it only as a placeholder owner.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Used when the list is a top-level view. It has no updateable parent and is not a dependency.
    ''' Initialisation and toolbar setup run only after ParentContainerViewModel is assigned, so
    ''' both can read it.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub


    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        'This new handler is used in cases where the CollectionViewModel is a child property of another UpdateableBaseViewModel
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, both parent links point to the same owning
        ' view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub


    ''' <summary>
    ''' The item is created with Attach True, so its constructor has already put it in VmList when
    ''' this returns. The With initializer assigns ItemModel after the constructor has run.
    ''' </summary>
    Public Overloads Function Add(ByVal School_FindSchoolsModel As School_FindSchoolsModel) As School_FindSchoolsViewModel
        Return New School_FindSchoolsViewModel(Me, True) With {.ItemModel = School_FindSchoolsModel}
    End Function


    ''' <summary>
    ''' Passes UseMaster and False to the proxy. It returns the server reply so the caller can check
    ''' Success and read the model list.
    ''' </summary>
    Public Async Function GetItemsAsync(LikeTown As String, LikeName As String) As Task(Of ServerModelListReplyContext(Of School_FindSchoolsModel))
        Dim ServerReply = Await New SchoolProxy(Me.UseMaster, False).FindSchoolsAsync(LikeTown, LikeName)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    'Collection load function from other ViewModel
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of School_FindSchoolsModel)) As Task
        ' On failure the existing items stay in place. The refresh below still runs.
        If ServerReply.Success = True Then
            Me.VmList.Clear()

            For Each Model In ServerReply.ModelList
                ' The item is never stored in a variable: its constructor attaches it to VmList,
                ' and ItemModel is set before InitialiseDataloadAsync is awaited. Items load one
                ' after another; a reply with three models gives three items in server order.
                Await New School_FindSchoolsViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()
            Next
            ' Raised once after the whole list is rebuilt, not once per added item.
            RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the load succeeded, and moves the current record to the first entry.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetToFirstRecord)
    End Function

End Class
Public Class School_FindSchoolsViewModel
	Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Returns ParentListCollection as the typed collection. It is Nothing in design mode, because
    ''' the constructor skips that assignment there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As School_FindSchoolsViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

#Region " Model Mapped Properties "
    ''' <summary>
    ''' Stored in ItemModelBase so that base-class code and this typed property share one model.
    ''' </summary>
    Public Property ItemModel As School_FindSchoolsModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As School_FindSchoolsModel)
            Me.ItemModelBase = value
        End Set
    End Property
	
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ContactName Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.ContactName
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, but an empty string is accepted. Only the
            ' PropertyChanged event depends on ChangePropertyValue; every non-null assignment
            ' flags the model, the item and (if attached) the collection as modified, even when
            ' the value is the same.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    ' The old value is captured before ChangePropertyValue overwrites it, so
                    ' PropertyModified gets the prior value.
                    Dim OldValue As String = ItemModel.ContactName
                    If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then RaisePropertyChanged("ContactName")
                    ItemModel.MarkAsModified()
                    ' An unattached item, such as a new insert kept out of the list, leaves the
                    ' collection's Modified flag alone.
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("ContactName", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns True, it has filled LabelDsc by reference. Otherwise
            ' the language string is used, with "Contact Name" as its default text.
            If UserGetLabelDsc("ContactName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            ' Under VisibleByRules, an empty contact name is hidden only in SinglePageView. For
            ' example, ContactName Nothing in SinglePageView gives Nothing = "" True in VB, so the
            ' field is hidden. Any unrecognised enum value also hides it.
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByRules
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SinglePageView Then
                        If Me.ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactName_ToolTip As String
        Get
            ' A user-defined tooltip wins unless it is empty. The VB string comparison also treats
            ' Nothing as empty, so the fallback text is used then.
            Dim ToolTip As String = Me.UserDefinedToolTip("ContactName")
            If ToolTip = "" Then
                ToolTip = "Enter ContactName"
            End If
            Return ToolTip
        End Get
    End Property	
	
    <VSEditor("tblSchool", "SchoolID")>
    Public Property SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.SchoolID
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Guid is a value type, so this setter has no Nothing check, unlike the string
            ' setters. Otherwise the modification steps are the same.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid = ItemModel.SchoolID
                If ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID") Then RaisePropertyChanged("SchoolID")
                ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("SchoolID", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SchoolID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            ' Under VisibleByRules, SchoolID is shown in every view mode. It has no empty-value
            ' rule like ContactName and Town.
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByRules
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("SchoolID")
            If ToolTip = "" Then
                ToolTip = "Enter SchoolID"
            End If
            Return ToolTip
        End Get
    End Property	
	
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public Property Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Town Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.Town
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Same rules as ContactName: Nothing is ignored, and any other value marks the model,
            ' the item and (when attached) the collection as modified.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue As String = ItemModel.Town
                    If ChangePropertyValue(ItemModel.Town, value, "Town") Then RaisePropertyChanged("Town")
                    ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("Town", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Town_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Town", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Town_Visible As Boolean
        Get
            ' Same as ContactName: in SinglePageView an empty or Nothing town hides the field,
            ' other view modes show it, and unrecognised results hide it.
            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByRules
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SinglePageView Then
                        If Me.Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Town_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("Town")
            If ToolTip = "" Then
                ToolTip = "Enter Town"
            End If
            Return ToolTip
        End Get
    End Property	
	
#End Region

#Region " Attached List Properties "
    ''' <summary>
    ''' Forwarded from the collection. Returns Nothing when the item has no collection, as in design
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property	
#End Region

#Region " Constructors "
    ''' <summary>
    ''' In design mode the collection link and Attached are left unset, so the item neither joins a
    ''' list nor can reach its parents. ItemTypeDsc is set before InitialiseViewModel and
    ''' DefineMenuToolBar, so both can use it.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As School_FindSchoolsViewModelCollection, ByVal Attach As Boolean)

        If Bootstrapper.IsDesignMode = False Then
            'When using DesignMode, the ParentListCollection is null and this creates an error
            Me.ParentListCollection = ParentCollection
            'Set to false if this model is a new insert and is not attached to the view model list collection.
            Me.Attached = Attach
            ' Attaching happens here, so callers such as Add and LoadListAsync never add the item
            ' to VmList themselves.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "School_FindSchoolss"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub
#End Region

#Region " Design Mode Code "
    Public Overloads Shared ReadOnly Property School_FindSchoolsViewModel_DesignMode As School_FindSchoolsViewModel
        Get
            ' Builds a standalone design-time item. The collection comes from the parameterless
            ' constructor, and the design-mode check in the item constructor keeps it from joining
            ' that list. The empty model is assigned through ItemModelBase directly rather than
            ' through the typed setter.
            Dim BaseViewModel As New School_FindSchoolsViewModel(New School_FindSchoolsViewModelCollection, True)
            'Ensure that the name of the shared property matches the viewmodel class name
            Dim ItemModel As New School_FindSchoolsModel
            BaseViewModel.ItemModelBase = ItemModel
            Return BaseViewModel
        End Get
    End Property
#End Region

End Class
