' Loads diary rows for one activity plan year, teacher and academic year term through DiaryProxy
' and presents each row as a bindable item view model. The collection's GetItemsAsync fetches a
' reply, rebuilds VmList from its model list and then refreshes the collection view. Each item
' exposes model fields with label, visibility and tooltip companions. Setters write into the
' shared ItemModel and flag the model, the item and, when attached, the parent collection as
' modified. An item constructed with Attach set to True appends itself to its collection's VmList,
' so constructing an item also lists it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel)

  ''' <summary>
  ''' Runs neither InitialiseViewModel nor DefineMenuToolBar, unlike the other constructors; the
  ''' design-mode sample item below builds its collection this way.
  ''' </summary>
  Public Sub New()

    MyBase.New()

  End Sub

  ''' <summary>
  ''' For a collection that only has a container: both parent view models are cleared and the
  ''' collection is marked as not being a dependency.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

    MyBase.New()

    ' Container ViewModels contained in a ToolBox or Independant CollectionView
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False
    ' Me is needed because the parameter has the same name as the property it sets.
    Me.ParentContainerViewModel = ParentContainerViewModel

    ' Both calls run after the parent properties have been assigned.
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

    MyBase.New()

    ' Sets property values
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When ParentViewModel is omitted, it falls back to ParentUpdateableViewModel, so both parent
    ' properties then hold the same object.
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
  ''' The new item appends itself to VmList in its constructor, and ItemModel is assigned only
  ''' afterwards by the With initializer. Unlike the items built in LoadListAsync, it gets no
  ''' InitialiseDataloadAsync call and no change notification for the list.
  ''' </summary>
  Public Overloads Function Add(ByVal Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel As Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel) As Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel

    Return New Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel(Me, True) With {.ItemModel = Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel}

  End Function

  Public Async Function GetItemsAsync(ActivityPlanYear As Guid, TeacherID As Guid, AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel))

    ' The reply is returned whether or not it succeeded, so callers can check Success themselves.
    Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel) = Await (New DiaryProxy(UseMaster, False).SelectDiaryByTeacherActivityPlanYearAcademicTermAsync(ActivityPlanYear, TeacherID, AcademicYearTerm))
    Await LoadListAsync(ServerReply)
    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel)) As Task

    ' On a failed reply VmList keeps its previous items, but the refresh below still runs.
    If ServerReply.Success = True Then

      ' Clearing first is required because each item constructed in the loop adds itself to
      ' VmList; without it, reloading would duplicate rows.
      VmList.Clear()

      For Each TheDiary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel In ServerReply.ModelList

        ' Items are created and initialised one at a time, so VmList ends up in the same order as
        ' ServerReply.ModelList.
        Await (New Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel(Me, True) With {.ItemModel = TheDiary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel}).InitialiseDataloadAsync()

      Next

      ' Visual Basic names are case-insensitive, so this raises the notification for VmList.
      RaisePropertyChanged(NameOf(vmList))

    End If

    ' Runs after both successful and failed loads and asks to leave the current record unchanged.
    RefreshCollectionList(SetCurrentRecordEnum.CurrentRecordUnchanged)

  End Function

End Class

Public Class Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' In design mode the constructor never assigns ParentListCollection, so this property then reads
  ''' it unassigned.
  ''' </summary>
  Public ReadOnly Property ParentCollection As Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModelCollection
    Get
      Return CType(ParentListCollection, Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Shadows the base property but stores into ItemModelBase, so base-class code and this typed
  ''' property share one model.
  ''' </summary>
  Public Shadows Property ItemModel As Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel
    Get
      Return ItemModelBase
    End Get
    Set(value As Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel)
      ItemModelBase = value
    End Set
  End Property

#Region "Database Fields"

  <VSEditor("tblTaskResult", "ColourHex", MaxLength:=9)>
  Public Property ColourHex As String
    Get

      If Bootstrapper.IsDesignMode = True Then
        Return "(ColourHex Value)"
      End If

      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ColourHex

    End Get
    Set(value As String)

      ' A Nothing value is ignored, so a binding can't set this field to Nothing, although an
      ' empty string is accepted.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      ' The old value is captured before the change so that PropertyModified can report both
      ' values.
      Dim OldValue = ItemModel.ColourHex
      ' Only this notification depends on an actual change; the modified flags and
      ' PropertyModified below run even when the same value is assigned again.
      If ChangePropertyValue(Of String)(ItemModel.ColourHex, value, NameOf(ColourHex)) Then RaisePropertyChanged(NameOf(ColourHex))
      ItemModel.MarkAsModified()
      ' Only attached items flag their collection, which lets the collection see that it holds
      ' unsaved edits.
      If Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of String)(NameOf(ColourHex), OldValue, True)

    End Set
  End Property
  Public ReadOnly Property ColourHex_Label As String
    Get

      Dim UserLabelDsc As String = ""
      ' A user-defined label is returned through the ByRef argument; if there is none, the
      ' language string is used, with "Colour Hex" as the default.
      If UserGetLabelDsc("ColourHex", UserLabelDsc) = False Then
        UserLabelDsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
      End If
      Return UserLabelDsc

    End Get
  End Property
  Public ReadOnly Property ColourHex_Visible As Boolean
    Get

      ' In Standard mode in ViewOnly view, an empty colour hides the field. Because Visual Basic
      ' treats Nothing = "" as True, a missing value hides it too.
      Select Case UserCodeCheckVisibility("ColourHex")

        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            If ColourHex = "" Then Return False
          End If
          Return True

      End Select
      ' Any visibility value other than the three handled above hides the field.
      Return False

    End Get
  End Property
  Public ReadOnly Property ColourHex_ToolTip As String
    Get

      Dim ReturnString As String = Me.UserDefinedToolTip("ColourHex")

      ' A Nothing tooltip also equals "" here, so it falls back to the default prompt.
      If ReturnString = "" Then
        Return "Enter ColourHex"
      End If
      Return ReturnString

    End Get
  End Property

  <VSEditor("tblDiary", "DiaryID")>
  Public Property DiaryID As Guid
    Get

      If Bootstrapper.IsDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.DiaryID

    End Get
    Set(value As Guid)

      If ItemModel Is Nothing Then Exit Property
      Dim OldValue = ItemModel.DiaryID
      If ChangePropertyValue(Of Guid)(ItemModel.DiaryID, value, NameOf(DiaryID)) Then RaisePropertyChanged(NameOf(DiaryID))
      ItemModel.MarkAsModified()
      If Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid)(NameOf(DiaryID), OldValue, True)

    End Set
  End Property
  Public ReadOnly Property DiaryID_Label As String
    Get

      Dim UserLabelDsc As String = ""
      If UserGetLabelDsc("DiaryID", UserLabelDsc) = False Then
        UserLabelDsc = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
      End If
      Return UserLabelDsc

    End Get
  End Property
  Public ReadOnly Property DiaryID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("DiaryID")

        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property
  Public ReadOnly Property DiaryID_ToolTip As String
    Get

      Dim ReturnString As String = Me.UserDefinedToolTip("DiaryID")

      If ReturnString = "" Then
        Return "Enter DiaryID"
      End If
      Return ReturnString

    End Get
  End Property

  <VSEditor("tblDiary", "SessionNo")>
  Public Property SessionNo As Integer
    Get

      If Bootstrapper.IsDesignMode = True Then
        Return 1
      End If

      ' Nothing converts to 0 for an Integer, so without a model SessionNo reads 0.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.SessionNo

    End Get
    Set(value As Integer)

      If ItemModel Is Nothing Then Exit Property
      Dim OldValue = ItemModel.SessionNo
      If ChangePropertyValue(Of Integer)(ItemModel.SessionNo, value, NameOf(SessionNo)) Then RaisePropertyChanged(NameOf(SessionNo))
      ItemModel.MarkAsModified()
      If Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Integer)(NameOf(SessionNo), OldValue, True)

    End Set
  End Property
  Public ReadOnly Property SessionNo_Label As String
    Get

      Dim UserLabelDsc As String = ""
      If UserGetLabelDsc("SessionNo", UserLabelDsc) = False Then
        UserLabelDsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
      End If
      Return UserLabelDsc

    End Get
  End Property
  Public ReadOnly Property SessionNo_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("SessionNo")

        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Example: in ViewOnly view, SessionNo 0 (including the no-model case) hides the
            ' field, while 1 shows it.
            If SessionNo = 0 Then Return False
          End If
          Return True

      End Select
      Return False

    End Get
  End Property
  Public ReadOnly Property SessionNo_ToolTip As String
    Get

      Dim ReturnString As String = Me.UserDefinedToolTip("SessionNo")

      If ReturnString = "" Then
        Return "Enter SessionNo"
      End If
      Return ReturnString

    End Get
  End Property

  <VSEditor("tblDiary", "TaskResult")>
  Public Property TaskResult As Guid?
    Get

      If Bootstrapper.IsDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If ItemModel Is Nothing Then Return Nothing
      ' Unlike the string setters, the TaskResult setter accepts Nothing, so the result can be
      ' cleared.
      If ItemModel.TaskResult Is Nothing Then Return Nothing
      Return ItemModel.TaskResult

    End Get
    Set(value As Guid?)

      If ItemModel Is Nothing Then Exit Property
      Dim OldValue = ItemModel.TaskResult
      ' TaskResult_Visible is raised as well because its ViewOnly check depends on whether
      ' TaskResult is Nothing.
      If ChangePropertyValue(Of Guid?)(ItemModel.TaskResult, value, NameOf(TaskResult)) Then
        RaisePropertyChanged(NameOf(TaskResult))
        RaisePropertyChanged(NameOf(TaskResult_Visible))
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)(NameOf(TaskResult), OldValue, True)

    End Set
  End Property
  Public ReadOnly Property TaskResult_Label As String
    Get

      Dim UserLabelDsc As String = ""
      If UserGetLabelDsc("TaskResult", UserLabelDsc) = False Then
        UserLabelDsc = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
      End If
      Return UserLabelDsc

    End Get
  End Property

  ''' <summary>
  ''' The getter reflects whether TaskResult has a value. Setting it to False clears TaskResult, but
  ''' setting it to True assigns nothing. Example: with TaskResult Nothing, setting True leaves the
  ''' getter returning False.
  ''' </summary>
  Public Property TaskResult_IsChecked As Boolean
    Get
      Return TaskResult.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim OldValue = TaskResult.HasValue

      If value = False Then
        TaskResult = Nothing
      End If
      ' These notifications and PropertyModified run whichever value is set, including when
      ' nothing changed.
      RaisePropertyChanged(NameOf(TaskResult_IsChecked))
      RaisePropertyChanged(NameOf(TaskResult_Visible))
      PropertyModified(Of Boolean)(NameOf(TaskResult_IsChecked), OldValue, True)

    End Set
  End Property
  Public ReadOnly Property TaskResult_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TaskResult")

        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' In ViewOnly view a missing task result hides the field; in other view modes it stays
            ' visible.
            If TaskResult Is Nothing Then Return False
          End If
          Return True

      End Select
      Return False

    End Get
  End Property
  Public ReadOnly Property TaskResult_ToolTip As String
    Get

      Dim ReturnString As String = Me.UserDefinedToolTip("TaskResult")

      If ReturnString = "" Then
        Return "Enter TaskResult"
      End If
      Return ReturnString

    End Get
  End Property

  <VSEditor("tblTaskResult", "TaskResultDsc", MaxLength:=30)>
  Public Property TaskResultDsc As String
    Get

      If Bootstrapper.IsDesignMode = True Then
        Return "(TaskResultDsc Value)"
      End If

      ' The setter below ignores Nothing, just as ColourHex's does; clearing the description needs
      ' an empty string.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.TaskResultDsc

    End Get
    Set(value As String)

      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue = ItemModel.TaskResultDsc
      If ChangePropertyValue(Of String)(ItemModel.TaskResultDsc, value, NameOf(TaskResultDsc)) Then RaisePropertyChanged(NameOf(TaskResultDsc))
      ItemModel.MarkAsModified()
      If Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of String)(NameOf(TaskResultDsc), OldValue, True)

    End Set
  End Property
  Public ReadOnly Property TaskResultDsc_Label As String
    Get

      Dim UserLabelDsc As String = ""
      If UserGetLabelDsc("TaskResultDsc", UserLabelDsc) = False Then
        ' This default label is the same text as TaskResult's default, "Task Result".
        UserLabelDsc = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
      End If
      Return UserLabelDsc

    End Get
  End Property
  Public ReadOnly Property TaskResultDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TaskResultDsc")

        Case TortenixCoreEnums.CheckVisibilityEnum.HideControl
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowControl
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' As with ColourHex, both "" and Nothing hide the description in ViewOnly view.
            If TaskResultDsc = "" Then Return False
          End If
          Return True

      End Select
      Return False

    End Get
  End Property
  Public ReadOnly Property TaskResultDsc_ToolTip As String
    Get

      Dim ReturnString As String = Me.UserDefinedToolTip("TaskResultDsc")

      If ReturnString = "" Then
        Return "Enter TaskResultDsc"
      End If
      Return ReturnString

    End Get
  End Property

#End Region

  ' Parent ViewModels
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Parents are read through the owning collection rather than stored on the item, so every
      ' item reports its collection's parents.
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

  Public Sub New(ByVal ParentCollection As Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModelCollection, ByVal Attach As Boolean)

    MyBase.New()

    ' In design mode the item is neither linked to nor added to the collection it is passed.
    If Bootstrapper.IsDesignMode = False Then

      ParentListCollection = ParentCollection
      Attached = Attach
      ' Callers must not add the item to VmList again; passing Attach as False creates an unlisted
      ' item that doesn't flag the collection when it is edited.
      If Attach = True Then Me.ParentCollection.VmList.Add(Me)

    End If

    ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run.
    ItemTypeDsc = "Diary_SelectDiaryByTeacherActivityPlanYearAcademicTerms"
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' Builds a throwaway sample item with its own empty collection and a fresh model, for use at
  ''' design time.
  ''' </summary>
  Public Shared ReadOnly Property Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel_DesignMode As Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel
    Get

      Dim ReturnViewModel As New Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModel(New Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermViewModelCollection, True)

      Dim SampleModel As New Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel
      ' Setting ItemModelBase directly is the same as setting ItemModel, since that property is
      ' backed by ItemModelBase.
      ReturnViewModel.ItemModelBase = SampleModel

      Return ReturnViewModel

    End Get
  End Property

End Class
