' Wraps a server query that returns the centre, faculty, line and school manager Guids for a
' tuition applicant and teacher, presenting each result row as a bindable item view model. The
' collection's GetItemsAsync calls the TuitionApplicantProxy, then LoadListAsync rebuilds VmList
' with one item per returned model and moves the current record to the first entry. Each item
' reads and writes its ItemModel through ItemModelBase and finds its parents through
' ParentListCollection, both of which the item constructor sets. Every manager field follows the
' same pattern of value, label, tick box, visibility and tooltip properties.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TuitionApplicant_SelectManagerByTuitionApplicationViewModelCollection
  Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectManagerByTuitionApplicationViewModel)

#Region "--==  Initialisation  V5.17.2155.3 ==--"
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Used for a top-level list: both parent view models are cleared, and the list is marked as not
  ''' a dependency before InitialiseViewModel and DefineMenuToolBar run.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New()
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to ParentUpdateableViewModel when omitted, so passing only the
  ''' updateable parent sets both. IsDependancyViewModel is not assigned here and keeps the base
  ''' class value.
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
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
  ''' Wraps one model in a new item view model. Passing Attach = True makes the item constructor add
  ''' it to VmList, so the caller does not add it again. Unlike LoadListAsync, this does not await
  ''' InitialiseDataloadAsync on the new item.
  ''' </summary>
  Public Overloads Function Add(TuitionApplicant_SelectManagerByTuitionApplicationModel As TuitionApplicant_SelectManagerByTuitionApplicationModel) As TuitionApplicant_SelectManagerByTuitionApplicationViewModel

    Dim TuitionApplicant_SelectManagerByTuitionApplicationModelViewModel As New TuitionApplicant_SelectManagerByTuitionApplicationViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectManagerByTuitionApplicationModel}


    Return TuitionApplicant_SelectManagerByTuitionApplicationModelViewModel

  End Function
#End Region

#Region "--==  Database Interface  V5.17.2155.3 ==--"


  ''' <summary>
  ''' Loads a list of TuitionApplicant_SelectManagerByTuitionApplicationModel from the server.
  ''' </summary>
  ''' <param name="TuitionApplicant">Retrieves by Parameter </param>
  ''' <param name="TeacherID">Retrieves by Parameter </param>
  ''' <returns></returns>
  Public Async Function GetItemsAsync(TuitionApplicant As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectManagerByTuitionApplicationModel))

    ' The proxy is built with the collection's UseMaster setting and False for its second
    ' argument, and the reply is returned unchanged so the caller can inspect Success and any
    ' error it carries.
    Dim ServerModelListContext As ServerModelListReplyContext(Of TuitionApplicant_SelectManagerByTuitionApplicationModel) = Await New TuitionApplicantProxy(UseMaster, False).SelectManagerByTuitionApplicationAsync(TuitionApplicant, TeacherID)

    Await LoadListAsync(ServerModelListContext)

    Return ServerModelListContext

  End Function

  ''' <summary>
  ''' The existing items are cleared only after a successful reply; on failure they stay in place.
  ''' RefreshCollectionList(First) runs either way, so the current record is reset even when nothing
  ''' was loaded.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectManagerByTuitionApplicationModel)) As Task
    If ServerReply.Success Then
      VmList.Clear()


      For Each TuitionApplicant_SelectManagerByTuitionApplicationModel In ServerReply.ModelList

        ' Each new item attaches itself to VmList in its constructor, then its data load is
        ' awaited before the next row, so items are initialised one at a time in the reply's
        ' order.
        Dim TuitionApplicant_SelectManagerByTuitionApplicationViewModel As New TuitionApplicant_SelectManagerByTuitionApplicationViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectManagerByTuitionApplicationModel}

        Await TuitionApplicant_SelectManagerByTuitionApplicationViewModel.InitialiseDataloadAsync

      Next

      ' Raised once after the loop rather than per item, so bound views refresh a single time for
      ' the whole reload.
      RaisePropertyChanged("vmList")


    End If
    RefreshCollectionList(SetCurrentRecordEnum.First)
  End Function

#End Region

End Class

Public Class TuitionApplicant_SelectManagerByTuitionApplicationViewModel
  Inherits ListItemBaseViewModel

#Region "--==  Initialisation  V5.17.2155.3 ==--"


  ''' <summary>
  ''' Cast of the base ParentListCollection; it is Nothing when the constructor ran in design mode
  ''' and never assigned a parent.
  ''' </summary>
  Public ReadOnly Property ParentCollection As TuitionApplicant_SelectManagerByTuitionApplicationViewModelCollection
    Get
      Return CType(ParentListCollection, TuitionApplicant_SelectManagerByTuitionApplicationViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Gets the direct casted version of ItemModel.
  ''' </summary>
  ''' <returns></returns>
  Public Property ItemModel As Tortenix.Xperios.Models.TuitionApplicant_SelectManagerByTuitionApplicationModel
    Get
      ' ItemModelBase is the single storage; this property only casts it, so assigning either one
      ' changes what the other returns.
      Return CType(ItemModelBase, Tortenix.Xperios.Models.TuitionApplicant_SelectManagerByTuitionApplicationModel)
    End Get
    Set(value As Tortenix.Xperios.Models.TuitionApplicant_SelectManagerByTuitionApplicationModel)
      ItemModelBase = value
    End Set
  End Property
#End Region




#Region "CentreManager"
  <VSEditor("tblCentre", "CentreManager")>
  Public Property CentreManager As Guid?
    Get

      ' The designer gets a fixed parsed Guid and ItemModel is never read, because a design-time
      ' item may have no model.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel IsNot Nothing Then
        If ItemModel.CentreManager.HasValue() Then
          Return ItemModel.CentreManager
        End If
      End If

      Return Nothing

    End Get
    Set(value As Guid?)
      If ItemModel Is Nothing Then Exit Property
      Dim CurentValue As Guid? = ItemModel.CentreManager
      ' Change notifications fire only when ChangePropertyValue reports a change, and _Visible is
      ' refreshed too because in View mode visibility depends on whether a value exists.
      If ChangePropertyValue(ItemModel.CentreManager, value, "CentreManager") Then
        RaisePropertyChanged("CentreManager")
        RaisePropertyChanged("CentreManager_Visible")
      End If

      ' These steps run on every set, even when the value did not change, so assigning the same
      ' Guid still marks the model, the item and, when attached, the parent collection as
      ' modified. CurentValue holds the value from before the change for PropertyModified.
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("CentreManager", CurentValue, True)
    End Set
  End Property
  Public ReadOnly Property CentreManager_Label As String
    Get
      Dim lValue As String = ""
      ' A user-defined label wins; otherwise the language lookup is used, with "Centre Manager" as
      ' its default text.
      If UserGetLabelDsc("CentreManager", lValue) = True Then Return lValue
      Return XperiosLanguage.GetLanguageString("CentreManager", "Centre Manager")
    End Get
  End Property

  ''' <summary>
  ''' Derived from the Guid alone: ticked means a centre manager is set. Unticking clears the Guid
  ''' through the CentreManager setter, which runs its modification tracking.
  ''' </summary>
  Public Property CentreManager_IsChecked As Boolean
    Get
      Return CentreManager.HasValue
    End Get
    Set(value As Boolean)
      Dim CurentValue As Boolean = CentreManager.HasValue
      If value = False Then
        CentreManager = Nothing
      Else
        ' Ticking keeps the chosen centre manager; only an empty box stays empty.
        If Not CentreManager.HasValue Then CentreManager = Nothing
      End If
      RaisePropertyChanged("CentreManager_IsChecked")
      RaisePropertyChanged("CentreManager_Visible")
      PropertyModified("CentreManager_IsChecked", CurentValue, True)
    End Set
  End Property


  Public ReadOnly Property CentreManager_Visible As Boolean
    Get
      ' Hidden and Visible overrides win outright. For Normal, only View mode hides an empty
      ' value; for example an item with no centre manager is hidden in View mode but shown while
      ' editing. Any other result falls through to False.
      Select Case UserCodeCheckVisibility("CentreManager")
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If CentreManager.HasValue = False Then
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

  Public ReadOnly Property CentreManager_ToolTip As String
    Get
      ' Looks up the user-defined tooltip under the key "Manager", which the faculty and school
      ' manager tooltips also use, and falls back to "Enter Manager" when the lookup returns an
      ' empty string.
      Dim Tip As String = UserDefinedToolTip("Manager")
      If Tip = "" Then Tip = "Enter Manager"
      Return Tip
    End Get
  End Property
#End Region

#Region "FacultyManager"
  <VSEditor("tblFaculty", "FacultyManager")>
  Public Property FacultyManager As Guid?
    Get

      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Without a model, or with an empty FacultyManager, the getter returns Nothing, so every
      ' _IsChecked and _Visible check sees "no value".
      If ItemModel IsNot Nothing Then
        If ItemModel.FacultyManager.HasValue() Then
          Return ItemModel.FacultyManager
        End If
      End If

      Return Nothing

    End Get
    Set(value As Guid?)
      If ItemModel Is Nothing Then Exit Property
      Dim CurentValue As Guid? = ItemModel.FacultyManager
      ' Same flow as CentreManager: notify only on a real change, but mark the model, the item and
      ' an attached parent collection modified on every set.
      If ChangePropertyValue(ItemModel.FacultyManager, value, "FacultyManager") Then
        RaisePropertyChanged("FacultyManager")
        RaisePropertyChanged("FacultyManager_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("FacultyManager", CurentValue, True)
    End Set
  End Property
  Public ReadOnly Property FacultyManager_Label As String
    Get
      Dim lValue As String = ""
      If UserGetLabelDsc("FacultyManager", lValue) = True Then Return lValue
      Return XperiosLanguage.GetLanguageString("FacultyManager", "Faculty Manager")
    End Get
  End Property

  ''' <summary>
  ''' Unticking assigns Nothing through the FacultyManager setter; when the box is ticked and a
  ''' value exists, the Guid is left unchanged and only the notifications and PropertyModified run.
  ''' </summary>
  Public Property FacultyManager_IsChecked As Boolean
    Get
      Return FacultyManager.HasValue
    End Get
    Set(value As Boolean)
      Dim CurentValue As Boolean = FacultyManager.HasValue
      If value = False Then
        FacultyManager = Nothing
      Else
        ' Ticking keeps the chosen faculty manager; only an empty box stays empty.
        If Not FacultyManager.HasValue Then FacultyManager = Nothing
      End If
      RaisePropertyChanged("FacultyManager_IsChecked")
      RaisePropertyChanged("FacultyManager_Visible")
      PropertyModified("FacultyManager_IsChecked", CurentValue, True)
    End Set
  End Property


  Public ReadOnly Property FacultyManager_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FacultyManager")
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If FacultyManager.HasValue = False Then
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

  Public ReadOnly Property FacultyManager_ToolTip As String
    Get
      Dim Tip As String = UserDefinedToolTip("Manager")
      If Tip = "" Then Tip = "Enter Manager"
      Return Tip
    End Get
  End Property
#End Region

#Region "LineManager"
  ''' <summary>
  ''' The VSEditor attribute pairs this field with "tblTeacher", whereas the other three manager
  ''' fields name their own centre, faculty and school tables.
  ''' </summary>
  <VSEditor("tblTeacher", "LineManager")>
  Public Property LineManager As Guid?
    Get

      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel IsNot Nothing Then
        If ItemModel.LineManager.HasValue() Then
          Return ItemModel.LineManager
        End If
      End If

      Return Nothing

    End Get
    Set(value As Guid?)
      If ItemModel Is Nothing Then Exit Property
      Dim CurentValue As Guid? = ItemModel.LineManager
      ' As with the other manager fields, CurentValue is read before ChangePropertyValue so
      ' PropertyModified receives the previous Guid.
      If ChangePropertyValue(ItemModel.LineManager, value, "LineManager") Then
        RaisePropertyChanged("LineManager")
        RaisePropertyChanged("LineManager_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LineManager", CurentValue, True)
    End Set
  End Property
  Public ReadOnly Property LineManager_Label As String
    Get
      Dim lValue As String = ""
      If UserGetLabelDsc("LineManager", lValue) = True Then Return lValue
      Return XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
    End Get
  End Property

  Public Property LineManager_IsChecked As Boolean
    Get
      Return LineManager.HasValue
    End Get
    Set(value As Boolean)
      Dim CurentValue As Boolean = LineManager.HasValue
      If value = False Then
        LineManager = Nothing
      Else
        ' Ticking keeps the chosen line manager; only an empty box stays empty.
        If Not LineManager.HasValue Then LineManager = Nothing
      End If
      RaisePropertyChanged("LineManager_IsChecked")
      RaisePropertyChanged("LineManager_Visible")
      PropertyModified("LineManager_IsChecked", CurentValue, True)
    End Set
  End Property


  Public ReadOnly Property LineManager_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager")
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If LineManager.HasValue = False Then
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

  Public ReadOnly Property LineManager_ToolTip As String
    Get
      ' Unlike the other three manager fields, the tooltip key here is "LineManager", with "Enter
      ' LineManager" as the fallback text.
      Dim Tip As String = UserDefinedToolTip("LineManager")
      If Tip = "" Then Tip = "Enter LineManager"
      Return Tip
    End Get
  End Property
#End Region

#Region "SchoolManager"
  ''' <summary>
  ''' Same value, label, tick box, visibility and tooltip pattern as the other manager fields,
  ''' backed by ItemModel.SchoolManager.
  ''' </summary>
  <VSEditor("tblSchool", "SchoolManager")>
  Public Property SchoolManager As Guid?
    Get

      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel IsNot Nothing Then
        If ItemModel.SchoolManager.HasValue() Then
          Return ItemModel.SchoolManager
        End If
      End If

      Return Nothing

    End Get
    Set(value As Guid?)
      If ItemModel Is Nothing Then Exit Property
      Dim CurentValue As Guid? = ItemModel.SchoolManager
      ' Notifications are raised only on a real change; the modification flags below are set on
      ' every assignment.
      If ChangePropertyValue(ItemModel.SchoolManager, value, "SchoolManager") Then
        RaisePropertyChanged("SchoolManager")
        RaisePropertyChanged("SchoolManager_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("SchoolManager", CurentValue, True)
    End Set
  End Property
  Public ReadOnly Property SchoolManager_Label As String
    Get
      Dim lValue As String = ""
      If UserGetLabelDsc("SchoolManager", lValue) = True Then Return lValue
      Return XperiosLanguage.GetLanguageString("SchoolManager", "School Manager")
    End Get
  End Property

  Public Property SchoolManager_IsChecked As Boolean
    Get
      Return SchoolManager.HasValue
    End Get
    Set(value As Boolean)
      Dim CurentValue As Boolean = SchoolManager.HasValue
      If value = False Then
        SchoolManager = Nothing
      Else
        ' Ticking keeps the chosen school manager; only an empty box stays empty.
        If Not SchoolManager.HasValue Then SchoolManager = Nothing
      End If
      RaisePropertyChanged("SchoolManager_IsChecked")
      RaisePropertyChanged("SchoolManager_Visible")
      PropertyModified("SchoolManager_IsChecked", CurentValue, True)
    End Set
  End Property


  Public ReadOnly Property SchoolManager_Visible As Boolean
    Get
      ' Same rules as the other _Visible properties: an empty SchoolManager is hidden only in View
      ' mode under Normal visibility.
      Select Case UserCodeCheckVisibility("SchoolManager")
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If SchoolManager.HasValue = False Then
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

  Public ReadOnly Property SchoolManager_ToolTip As String
    Get
      Dim Tip As String = UserDefinedToolTip("Manager")
      If Tip = "" Then Tip = "Enter Manager"
      Return Tip
    End Get
  End Property
#End Region

#Region "ViewModel Helper Properties"
  ''' <summary>
  ''' Forwarded from the owning collection so each item reports the same parents as its list, and it
  ''' is Nothing when no collection is set.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region

#Region "Constructor"

  Public Sub New(ParentCollection As TuitionApplicant_SelectManagerByTuitionApplicationViewModelCollection, Attach As Boolean)
    MyBase.New()
    ' In design mode the parent collection, the Attached flag and the VmList add are all skipped,
    ' so designer items stay detached and ParentCollection returns Nothing.
    If Not Bootstrapper.IsDesignMode Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      ' Attaching here adds the item to VmList, which is why Add and LoadListAsync never add their
      ' items themselves.
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ItemTypeDsc = "TuitionApplicant_SelectManagerByTuitionApplications"
    ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so both can already
    ' read the item type description.
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Shared ReadOnly Property TuitionApplicant_SelectManagerByTuitionApplicationViewModel_DesignMode() As TuitionApplicant_SelectManagerByTuitionApplicationViewModel
    Get
      ' Each read builds a fresh empty collection, item view model and model, so repeated reads
      ' never share an instance. Outside design mode the new item is added to its throwaway
      ' collection.
      Dim NewVm As New TuitionApplicant_SelectManagerByTuitionApplicationViewModel(New TuitionApplicant_SelectManagerByTuitionApplicationViewModelCollection, True)
      Dim NewModel As New Tortenix.Xperios.Models.TuitionApplicant_SelectManagerByTuitionApplicationModel
      NewVm.ItemModelBase = NewModel
      Return NewVm
    End Get
  End Property
#End Region

End Class
