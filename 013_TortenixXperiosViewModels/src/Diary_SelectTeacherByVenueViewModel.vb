' Wraps the diary proxy's teacher-by-venue list in bindable view models: the collection fetches
' the rows for one venue and builds one item per returned model. Each item exposes the model's
' ContactID, FirstName and LastName, with a label, visibility flag and tooltip for each field.
' Building an item with Attach set to True appends it to the collection's VmList, so Add and
' LoadListAsync need no separate insert step. Property setters write through to the model and flag
' the item and, when attached, the parent collection as modified.
Option Explicit On
Option Strict On
Option Infer On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Diary_SelectTeacherByVenueViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectTeacherByVenueViewModel)

  ''' <summary>
  ''' Only runs the base constructor; unlike the other two overloads it sets no parents and does not
  ''' call InitialiseViewModel or DefineMenuToolBar.
  ''' </summary>
  Public Sub New()
    MyBase.New
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted, ParentUpdateableViewModel is used for both parent slots.
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)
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
  ''' The item is created attached, so its constructor has already appended it to VmList before the
  ''' model is assigned.
  ''' </summary>
  Public Shadows Function Add(Diary_SelectTeacherByVenueModel As Diary_SelectTeacherByVenueModel) As Diary_SelectTeacherByVenueViewModel
    Return New Diary_SelectTeacherByVenueViewModel(Me, True) With {.ItemModel = Diary_SelectTeacherByVenueModel}
  End Function

  ''' <summary>
  ''' Returns the server reply unchanged so the caller can check Success; the list has already been
  ''' reloaded from it when this returns.
  ''' </summary>
  Public Async Function GetItemsAsync(VenueID As Guid) _
      As Task(Of ServerModelListReplyContext(Of Diary_SelectTeacherByVenueModel))
    Dim ServerReply = Await New DiaryProxy(UseMaster, False).SelectTeacherByVenueAsync(VenueID)
    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  ''' <summary>
  ''' Rebuilds the list only on success; a failed reply leaves the existing items in place, but the
  ''' list is still refreshed to its first record either way.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectTeacherByVenueModel)) As Task
    If ServerReply.Success Then
      VmList.Clear()
      ' Items are constructed and awaited one at a time, so VmList keeps the order of ModelList
      ' and each item's data load finishes before the next item is created.
      For Each Diary_SelectTeacherByVenue In ServerReply.ModelList
        Await (New Diary_SelectTeacherByVenueViewModel(Me, True) With {.ItemModel = Diary_SelectTeacherByVenue}).InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)
  End Function

End Class

Public Class Diary_SelectTeacherByVenueViewModel
  Inherits ListItemBaseViewModel

  Public ReadOnly Property ParentCollection As Diary_SelectTeacherByVenueViewModelCollection
    Get
      Return DirectCast(ParentListCollection, Diary_SelectTeacherByVenueViewModelCollection)
    End Get
  End Property

  Public Shadows Property ItemModel As Diary_SelectTeacherByVenueModel
    Get
      Return DirectCast(MyBase.ItemModelBase, Diary_SelectTeacherByVenueModel)
    End Get
    Set(value As Diary_SelectTeacherByVenueModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Guid is a value type, so unlike the string setters there is no null guard on the value, only
  ''' on the model.
  ''' </summary>
  <VSEditor("tblContact", "ContactID")>
  Public Property ContactID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ContactID
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Guid = ItemModel.ContactID
        ' The model, this item and, when attached, the parent collection are flagged modified
        ' after every assignment. PropertyModified receives the value captured before
        ' ChangePropertyValue ran.
        If ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID)) Then _
            RaisePropertyChanged(NameOf(ContactID))
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Guid)(NameOf(ContactID), PreviousValue, True)
      End If
    End Set

  End Property

  ''' <summary>
  ''' A user-defined label takes precedence; otherwise the language lookup is used, with the literal
  ''' as its fallback text.
  ''' </summary>
  Public ReadOnly Property ContactID_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(ContactID), s) Then _
        s = XperiosLanguage.GetLanguageString(NameOf(ContactID), "Contact ID")
      Return s
    End Get
  End Property

  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      ' For this field ShowForViewMode always shows the control, whereas FirstName and LastName
      ' hide it when empty in view mode.
      Select Case UserCodeCheckVisibility(NameOf(ContactID))
        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowForViewMode
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ToolTip As String
    Get
      ' An empty user tooltip falls back to a fixed "Enter" prompt.
      Dim s As String = UserDefinedToolTip(NameOf(ContactID))
      If s = "" Then s = $"Enter ContactID"
      Return s
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.FirstName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored, so the model keeps its previous value and nothing is marked
      ' modified.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.FirstName
        If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then _
            RaisePropertyChanged(NameOf(FirstName))
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)(NameOf(FirstName), PreviousValue, True)
      End If
    End Set

  End Property

  Public ReadOnly Property FirstName_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(FirstName), s) Then _
        s = XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
      Return s
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FirstName))
        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowForViewMode
          ' Example: in ViewMode with FirstName Nothing or "" this returns False, because VB
          ' string equality treats Nothing as ""; in any other view mode the field stays visible.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If FirstName = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim s As String = UserDefinedToolTip(NameOf(FirstName))
      If s = "" Then s = $"Enter FirstName"
      Return s
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.LastName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.LastName
        If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then _
            RaisePropertyChanged(NameOf(LastName))
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)(NameOf(LastName), PreviousValue, True)
      End If
    End Set

  End Property

  Public ReadOnly Property LastName_Label As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc(NameOf(LastName), s) Then _
        s = XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
      Return s
    End Get
  End Property

  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LastName))
        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowForViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Same rule as FirstName_Visible: an empty last name is hidden only while in ViewMode.
            If LastName = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim s As String = UserDefinedToolTip(NameOf(LastName))
      If s = "" Then s = $"Enter LastName"
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Yields Nothing for an item with no parent collection, such as one built in design mode.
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

  ''' <summary>
  ''' In design mode the parent link and attachment are skipped, so the item is not added to any
  ''' VmList and ParentCollection stays unset. ItemTypeDsc is set before InitialiseViewModel and
  ''' DefineMenuToolBar run.
  ''' </summary>
  Public Sub New(ParentCollection As Diary_SelectTeacherByVenueViewModelCollection, Attach As Boolean)
    MyBase.New()
    If Not Bootstrapper.IsDesignMode Then
      MyBase.ParentListCollection = ParentCollection
      Me.Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ItemTypeDsc = "Diary_SelectTeacherByVenues"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Each read builds a new item over an empty model. Because the item constructor skips attachment
  ''' in design mode, the throwaway collection does not receive it.
  ''' </summary>
  Public Shared ReadOnly Property Diary_SelectTeacherByVenueViewModel_DesignMode As Diary_SelectTeacherByVenueViewModel
    Get
      Dim vm As New Diary_SelectTeacherByVenueViewModel(New Diary_SelectTeacherByVenueViewModelCollection, True)
      Dim Diary_SelectTeacherByVenueModel As New Diary_SelectTeacherByVenueModel
      vm.ItemModelBase = Diary_SelectTeacherByVenueModel
      Return vm
    End Get
  End Property

End Class
