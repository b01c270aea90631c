' Loads the sibling pupil records that a server query finds and exposes them as a bindable list of
' item view models. GetItemsAsync calls the pupil data proxy with a pupil id, a debtor id and a
' start date, then LoadListAsync rebuilds VmList from the reply, awaiting each new item's data
' load in turn. Each item exposes ContactID, DOB, FirstName and LastName from its model, with
' label, visibility and tooltip companions that first consult user-defined overrides. Setters
' write through to the model and flag the model, the item and, when attached, the parent
' collection as modified. An item built with Attach true adds itself to its collection's VmList.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Public Class Pupil_FindSiblingsAcrossResourcesViewModelCollection
  Inherits ListBaseViewModelCollection(Of Pupil_FindSiblingsAcrossResourcesViewModel)

#Region " Constructors " 
  ' Root collection factory constructor
  Public Sub New()

    ' Sets no parent references and does not call InitialiseViewModel or DefineMenuToolBar. The
    ' design-mode property at the end uses this constructor to give its sample item a collection.
    MyBase.New()

  End Sub

  ''' <summary>
  ''' For a collection hosted directly by a container: both updateable parents are cleared and it is
  ''' flagged as not a dependency. All parents are assigned before InitialiseViewModel and
  ''' DefineMenuToolBar run, so those calls see them.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' For a collection owned by an updateable view model. IsDependancyViewModel is left at whatever
  ''' the base class sets.
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)


    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' If not ParentViewModel specified, the parent update_able view model calling this collection becomes the parent update_able view model
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub
#End Region

#Region " Children Methods "
  ''' <summary>
  ''' The item constructor is passed Attach true, so the returned item is already in VmList. The
  ''' model is assigned after construction through With. Unlike LoadListAsync, this does not await
  ''' InitialiseDataloadAsync.
  ''' </summary>
  Public Overloads Function Add(Pupil_FindSiblingsAcrossResourcesModel As Pupil_FindSiblingsAcrossResourcesModel) As Pupil_FindSiblingsAcrossResourcesViewModel

    Return New Pupil_FindSiblingsAcrossResourcesViewModel(Me, True) With {.ItemModel = Pupil_FindSiblingsAcrossResourcesModel}

  End Function
#End Region

#Region " Get Methods "

  ''' <summary>
  ''' The reply is returned even when Success is false, so callers can inspect it. In that case the
  ''' existing list is left as it was.
  ''' </summary>
  Public Async Function GetItemsAsync(PupilID As Guid, Debtor As Guid, StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossResourcesModel))

    ' Get List of Pupil_FindSiblingsAcrossResources Model Items from server
    Dim ams_proxy As New DataProxy.PupilProxy(UseMaster, False)
    Dim Reply As ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossResourcesModel) = Await ams_proxy.FindSiblingsAcrossResourcesAsync(PupilID, Debtor, StartDate)

    ' Load list from server reply
    Await LoadListAsync(Reply)
    Return Reply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossResourcesModel)) As Task

    ' On failure nothing is cleared or added, but the refresh below still runs.
    If ServerReply.Success = True Then
      ' Each item constructor with Attach true appends itself to VmList, so without this clear a
      ' second load would add the new rows after the old ones.
      VmList.Clear()
      For Each ams_model In ServerReply.ModelList
        Dim ams_vm As New Pupil_FindSiblingsAcrossResourcesViewModel(Me, True) With {.ItemModel = ams_model}
        ' Items are loaded one at a time, in the order of the reply, before the next item is
        ' created.
        Await ams_vm.InitialiseDataloadAsync
      Next
      RaisePropertyChanged("vmList")
    End If
    ' Runs after both successful and failed loads, passing First as the current-record choice.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

  End Function
#End Region

End Class
''' <summary>
''' One row of the sibling search. In design mode its getters return placeholder values instead of
''' reading the model.
''' </summary>
Public Class Pupil_FindSiblingsAcrossResourcesViewModel
  Inherits ListItemBaseViewModel

#Region " Properties "
  ''' <summary>
  ''' Outside design mode the constructor sets ParentListCollection; in design mode it is not
  ''' assigned there.
  ''' </summary>
  Public ReadOnly Property ParentCollection As Pupil_FindSiblingsAcrossResourcesViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

  ''' <summary>
  ''' Backed by the base class's ItemModelBase, so the base and this typed property share one model.
  ''' </summary>
  Public Property ItemModel As Pupil_FindSiblingsAcrossResourcesModel
    Get
      Return ItemModelBase
    End Get
    Set(value As Pupil_FindSiblingsAcrossResourcesModel)
      ItemModelBase = value
    End Set
  End Property


  <VSEditor("tblContact", "ContactID")>
  Public Property ContactID As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing for a Guid is its default value, so a missing model yields Guid.Empty.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ContactID
    End Get
    Set(Value As Guid)
      If ItemModel Is Nothing Then Exit Property
      ' The old value is kept so PropertyModified can report both before and after.
      Dim hold = ItemModel.ContactID
      ' The change notification fires only when ChangePropertyValue reports a change. The modified
      ' flags below are set on every call, including one with an equal value.
      If ChangePropertyValue(ItemModel.ContactID, Value, "ContactID") Then RaisePropertyChanged("ContactID")
      ItemModel.MarkAsModified() ' Make sure the model know it has been modified
      ' Only attached items push the modified flag up to the collection.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ContactID", hold, True)
    End Set
  End Property

  Public ReadOnly Property ContactID_Label As String
    Get
      Dim UserDefinedLabel As String = ""
      ' UserGetLabelDsc fills the label through its argument and returns False when no user label
      ' exists; then the language string is used, with "Contact ID" as its default.
      If UserGetLabelDsc("ContactID", UserDefinedLabel) = False Then
        UserDefinedLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      End If
      Return UserDefinedLabel
    End Get
  End Property

  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      ' Hidden gives False and Visible gives True. DoFieldCheck gives True in every view mode for
      ' this field. Any other result hides it.
      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoFieldCheck
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then Return True
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ToolTip As String
    Get
      Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("ContactID")
      ' An empty user tooltip falls back to a fixed prompt.
      If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ContactID"
      Return UserDefinedToolTip
    End Get
  End Property

  Public ReadOnly Property DOB_Formatted As String
    Get
      Dim UserDefinedFormat As String = ""
      If UserGetFormattedValue("DOB", UserDefinedFormat) = False Then
        ' With no user format, a date of 5 March 2012 renders as "05-Mar-12" under an English UI
        ' culture. An empty DOB leaves the result as an empty string.
        If DOB Is Nothing = False Then UserDefinedFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
      End If
      Return UserDefinedFormat
    End Get
  End Property

  <VSEditor("tblPupil", "DOB")>
  Public Property DOB As Date?
    Get
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      If ItemModel Is Nothing = False Then
        If ItemModel.DOB Is Nothing = False Then Return ItemModel.DOB
      End If
      Return Nothing
    End Get
    Set(Value As Date?)
      If ItemModel Is Nothing Then Exit Property
      Dim hold = ItemModel.DOB
      ' DOB_Formatted and DOB_Visible are both derived from DOB, so they are re-announced with it.
      If ChangePropertyValue(ItemModel.DOB, Value, "DOB") Then
        RaisePropertyChanged("DOB")
        RaisePropertyChanged("DOB_Formatted")
        RaisePropertyChanged("DOB_Visible")
      End If
      ItemModel.MarkAsModified() ' Make sure the model know it has been modified
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("DOB", hold, True)
    End Set
  End Property

  Public ReadOnly Property DOB_Label As String
    Get
      Dim UserDefinedLabel As String = ""
      If UserGetLabelDsc("DOB", UserDefinedLabel) = False Then
        UserDefinedLabel = XperiosLanguage.GetLanguageString("DOB", "DOB")
      End If
      Return UserDefinedLabel
    End Get
  End Property

  ''' <summary>
  ''' Reflects whether DOB has a value. Checking it writes today's date with the time removed,
  ''' replacing any existing date, and unchecking clears DOB. Both go through the DOB setter, so the
  ''' model update and modification flags happen there.
  ''' </summary>
  Public Property DOB_IsChecked As Boolean
    Get
      Return DOB.HasValue
    End Get
    Set(value As Boolean)

      ' Keeps the old checked state, taken from DOB, for PropertyModified.
      Dim hold = DOB.HasValue
      If value = False Then
        DOB = Nothing
      Else
        DOB = Date.Now.Date
      End If
      RaisePropertyChanged("DOB_IsChecked")
      RaisePropertyChanged("DOB_Visible")
      PropertyModified("DOB_IsChecked", hold, True)

    End Set
  End Property

  Public ReadOnly Property DOB_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoFieldCheck
          ' In Find mode the field shows only when a date is entered. For example, an empty DOB is
          ' hidden there but shown in every other mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
            If DOB IsNot Nothing Then Return True
            Return False
          End If
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DOB_ToolTip As String
    Get
      Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("DOB")
      If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter DOB"
      Return UserDefinedToolTip
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.FirstName
    End Get
    Set(Value As String)
      ' A Nothing value is ignored, so the name cannot be set to Nothing through this property. An
      ' empty string is still accepted.
      If Value Is Nothing Then Exit Property 'Do not allow any changes 
      If ItemModel Is Nothing Then Exit Property
      Dim hold = ItemModel.FirstName
      If ChangePropertyValue(ItemModel.FirstName, Value, "FirstName") Then RaisePropertyChanged("FirstName")
      ItemModel.MarkAsModified() ' Make sure the model know it has been modified
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("FirstName", hold, True)
    End Set
  End Property

  Public ReadOnly Property FirstName_Label As String
    Get
      Dim UserDefinedLabel As String = ""
      If UserGetLabelDsc("FirstName", UserDefinedLabel) = False Then
        UserDefinedLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return UserDefinedLabel
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoFieldCheck
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
            ' In Visual Basic, comparing to "" is also true for Nothing, so a missing model hides
            ' the field in Find mode.
            If FirstName = "" Then Return False
            Return True
          End If
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("FirstName")
      If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter FirstName"
      Return UserDefinedToolTip
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.LastName
    End Get
    Set(Value As String)
      If Value Is Nothing Then Exit Property 'Do not allow any changes 
      If ItemModel Is Nothing Then Exit Property
      Dim hold = ItemModel.LastName
      If ChangePropertyValue(ItemModel.LastName, Value, "LastName") Then RaisePropertyChanged("LastName")
      ItemModel.MarkAsModified() ' Make sure the model know it has been modified
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LastName", hold, True)
    End Set
  End Property

  Public ReadOnly Property LastName_Label As String
    Get
      Dim UserDefinedLabel As String = ""
      If UserGetLabelDsc("LastName", UserDefinedLabel) = False Then
        UserDefinedLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return UserDefinedLabel
    End Get
  End Property

  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoFieldCheck
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
            ' As with FirstName, both an empty and a Nothing LastName hide the field in Find mode.
            If LastName = "" Then Return False
            Return True
          End If
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("LastName")
      ' Same fallback as the other tooltips: a fixed prompt when no user text is defined.
      If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter LastName"
      Return UserDefinedToolTip
    End Get
  End Property

  ''' <summary>
  ''' Passes through to the collection's parents. It yields Nothing when there is no collection.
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

#Region " Constructors "
  ''' <summary>
  ''' Outside design mode this records the collection and the attach flag, and with Attach true it
  ''' appends itself to VmList. ItemTypeDsc and initialisation run in both modes.
  ''' </summary>
  Public Sub New(ParentCollection As Pupil_FindSiblingsAcrossResourcesViewModelCollection, Attach As Boolean)


    If Bootstrapper.IsDesignMode = False Then
      Me.ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ItemTypeDsc = "Pupil_FindSiblingsAcrossResourcess"
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' Builds a sample item for designers on a fresh root collection with an empty model. When
  ''' IsDesignMode is true the constructor skips attaching, so the sample is not added to that
  ''' collection's list.
  ''' </summary>
  Public Shared ReadOnly Property Pupil_FindSiblingsAcrossResourcesViewModel_DesignMode As Pupil_FindSiblingsAcrossResourcesViewModel
    Get
      Dim vm As New Pupil_FindSiblingsAcrossResourcesViewModel(New Pupil_FindSiblingsAcrossResourcesViewModelCollection, True)

      Dim model As New Pupil_FindSiblingsAcrossResourcesModel

      vm.ItemModelBase = model
      Return vm

    End Get
  End Property
#End Region

End Class
