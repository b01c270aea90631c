' Turns a supplied list of ReportPupil_SelectReportDataByDebtor_LevelDscModel records into item
' view models held in the collection's VmList. LoadListAsync clears VmList and builds one item per
' model; each item adds itself to VmList from its own constructor, and the item's data load is
' awaited before the next item is built. After that one change notice is raised and the current
' record moves to the first item. Each item reads and writes its values through its ItemModel, and
' each field's label, visibility and tooltip come from user settings with fixed fallbacks. Parent
' links are stored on the collection only, and items reach them through ParentCollection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels


Public Class ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection
  Inherits ListBaseViewModelCollection(Of ReportPupil_SelectReportDataByDebtor_LevelDscViewModel)

  ''' <summary>
  ''' ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection Constructor
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection Constructor
  ''' </summary>
  ''' <param name="ParentContainerViewModel">ParentContainerViewModel (IContainerViewModel)</param>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    MyBase.new()

    ' With only a container given, the collection is left with no updateable parent or parent view
    ' model and is marked as not a dependency.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    ' These calls come after every parent field is assigned, so they run with the final links in
    ' place.
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection Constructor
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">ParentUpdateableViewModel (IUpdateableViewModel)</param>
  ''' <param name="ParentContainerViewModel">ParentContainerViewModel (IContainerViewModel)</param>
  ''' <param name="ParentViewModel">ParentViewModel (IUpdateableViewModel)</param>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.new()

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When no separate parent is passed, the updateable parent is used for both links, so
    ' ParentViewModel is Nothing only when both arguments are Nothing.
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
  ''' LoadListAsync
  ''' </summary>
  ''' <returns>Task</returns>
  Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of ReportPupil_SelectReportDataByDebtor_LevelDscModel)) As Task

    ' Clearing first makes a reload replace the old items rather than append to them; an empty
    ' ModelList leaves VmList empty.
    VmList.Clear()

    For Each Model In ModelList
      ' Passing True makes the item's constructor add it to VmList, so no explicit Add is needed
      ' here. The initializer sets ItemModel only after the constructor returns, so the item sits
      ' in VmList briefly with no model. Each await finishes before the next item is built, so
      ' items load one at a time in list order.
      Await New ReportPupil_SelectReportDataByDebtor_LevelDscViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync
    Next

    ' Raised once after the whole list is built, not once per item.
    RaisePropertyChanged("vmList")
    ' Selects the first item as the current record, including after a reload.
    RefreshCollectionList(SetCurrentRecordEnum.First)

  End Function
End Class

''' <summary>
''' One row of the list, exposing the model's fields with label, visibility and tooltip companions
''' for each.
''' </summary>
Public Class ReportPupil_SelectReportDataByDebtor_LevelDscViewModel
  Inherits ListItemBaseViewModel

  Public Sub New(ByVal ParentCollection As ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection,
                 ByVal Attach As Boolean)
    MyBase.New()

    ' In design mode the item is neither linked to a collection nor added to one, so
    ' ParentCollection and both parent-link properties below return Nothing.
    If BootStrapper.IsDesignMode = False Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      If Attach = True Then
        ParentCollection.VmList.Add(Me)
      End If
    End If

    ' Assigned before InitialiseViewModel and DefineMenuToolBar run, so both see the item type.
    Me.ItemTypeDsc = "ReportPupil_SelectReportDataByDebtor_LevelDscs"

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public ReadOnly Property ParentCollection As ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

  ''' <summary>
  ''' The model is kept in the base class's ItemModelBase; this property only gives it the concrete
  ''' type.
  ''' </summary>
  Public Property ItemModel As ReportPupil_SelectReportDataByDebtor_LevelDscModel
    Get
      Return ItemModelBase
    End Get
    Set(value As ReportPupil_SelectReportDataByDebtor_LevelDscModel)
      ItemModelBase = value
    End Set
  End Property

  <VSEditor("tblReportLevel", "ColourHex", MaxLength:=9)>
  Public Property ColourHex As String
    Get

      ' Design mode shows placeholder text instead of touching a model.
      If BootStrapper.IsDesignMode Then
        Return "(ColourHex Value)"
      Else
        If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.ColourHex
      End If

    End Get
    Set(value As String)

      ' A Nothing value is ignored, so this setter cannot clear the field to Nothing, though an
      ' empty string is accepted; without a model the set is also dropped.
      If value Is Nothing Then Return

      If ItemModel Is Nothing Then Return

      ' The change notice is raised only when ChangePropertyValue returns True.
      If ChangePropertyValue(ItemModel.ColourHex, value, "ColourHex") Then
        RaisePropertyChanged("ColourHex")
      End If

    End Set
  End Property

  Public ReadOnly Property ColourHex_Label As String
    Get
      Dim LabelDsc As String = ""

      ' UserGetLabelDsc fills LabelDsc when it returns True; otherwise the language lookup for the
      ' key is used, with "Colour Hex" as its default text.
      If UserGetLabelDsc("ColourHex", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ColourHex_Visible As Boolean
    Get
      ' Hide gives False and Show gives True. Auto hides the field only in Read mode when the
      ' value is empty, and any other result hides it. Example: Auto in Read mode with no model
      ' gives ColourHex = Nothing, and in VB Nothing = "" is True, so the field is hidden.
      Select Case UserCodeCheckVisibility("ColourHex")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
            If ColourHex = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else

          Return False

      End Select
    End Get
  End Property

  Public ReadOnly Property ColourHex_ToolTip As String
    Get

      ' A blank user tooltip falls back to the fixed "Enter ColourHex" text.
      Dim ToolTip As String = UserDefinedToolTip("ColourHex")

      If ToolTip = "" Then
        ToolTip = "Enter ColourHex"
      End If

      Return ToolTip


    End Get
  End Property

  <VSEditor("tblReportLevel", "LevelDsc", MaxLength:=30)>
  Public Property LevelDsc As String
    Get

      If BootStrapper.IsDesignMode Then
        Return "(LevelDsc Value)"
      Else
        If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.LevelDsc
      End If

    End Get
    Set(value As String)

      ' This follows the same rule as ColourHex: Nothing or a missing model leaves the value
      ' unchanged.
      If value Is Nothing Then Return

      If ItemModel Is Nothing Then Return

      If ChangePropertyValue(ItemModel.LevelDsc, value, "LevelDsc") Then
        RaisePropertyChanged("LevelDsc")
      End If

    End Set
  End Property

  Public ReadOnly Property LevelDsc_Label As String
    Get
      Dim LabelDsc As String = ""

      If UserGetLabelDsc("LevelDsc", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("LevelDsc", "Level")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property LevelDsc_Visible As Boolean
    Get
      ' The rules match ColourHex_Visible, so in Auto and Read mode a missing or empty LevelDsc is
      ' hidden.
      Select Case UserCodeCheckVisibility("LevelDsc")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
            If LevelDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else

          Return False

      End Select
    End Get
  End Property

  Public ReadOnly Property LevelDsc_ToolTip As String
    Get

      Dim ToolTip As String = UserDefinedToolTip("LevelDsc")

      If ToolTip = "" Then
        ToolTip = "Enter LevelDsc"
      End If

      Return ToolTip


    End Get
  End Property

  <VSEditor("tblReportPupil", "ReportPupil")>
  Public Property ReportPupil As System.Guid
    Get

      If BootStrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Guid is a value type, so Return Nothing yields the default Guid rather than a null
        ' reference.
        If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.ReportPupil
      End If

    End Get
    Set(value As System.Guid)


      ' Unlike the string setters, there is no Nothing check, because a Guid value cannot be
      ' Nothing.
      If ItemModel Is Nothing Then Return

      If ChangePropertyValue(ItemModel.ReportPupil, value, "ReportPupil") Then
        RaisePropertyChanged("ReportPupil")
      End If

    End Set
  End Property

  Public ReadOnly Property ReportPupil_Label As String
    Get
      Dim LabelDsc As String = ""

      If UserGetLabelDsc("ReportPupil", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ReportPupil_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportPupil")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto

          ' Under Auto the key is shown in both view modes, so only Hide or an unrecognised result
          ' hides it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
            Return True
          Else
            Return True
          End If

        Case Else

          Return False

      End Select
    End Get
  End Property

  Public ReadOnly Property ReportPupil_ToolTip As String
    Get

      Dim ToolTip As String = UserDefinedToolTip("ReportPupil")

      If ToolTip = "" Then
        ToolTip = "Enter ReportPupil"
      End If

      Return ToolTip


    End Get
  End Property

  <VSEditor("tblReportTechnique", "TechniqueDsc", MaxLength:=100)>
  Public Property TechniqueDsc As String
    Get

      If BootStrapper.IsDesignMode Then
        Return "(TechniqueDsc Value)"
      Else
        If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.TechniqueDsc
      End If

    End Get
    Set(value As String)

      If value Is Nothing Then Return

      If ItemModel Is Nothing Then Return

      ' The change notice is raised only when ChangePropertyValue reports a change.
      If ChangePropertyValue(ItemModel.TechniqueDsc, value, "TechniqueDsc") Then
        RaisePropertyChanged("TechniqueDsc")
      End If

    End Set
  End Property

  Public ReadOnly Property TechniqueDsc_Label As String
    Get
      Dim LabelDsc As String = ""

      If UserGetLabelDsc("TechniqueDsc", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("TechniqueDsc", "Technique")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TechniqueDsc_Visible As Boolean
    Get
      ' The rules match the other string fields: in Auto and Read mode an empty or missing
      ' TechniqueDsc is hidden.
      Select Case UserCodeCheckVisibility("TechniqueDsc")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
            If TechniqueDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else

          Return False

      End Select
    End Get
  End Property

  Public ReadOnly Property TechniqueDsc_ToolTip As String
    Get

      Dim ToolTip As String = UserDefinedToolTip("TechniqueDsc")

      If ToolTip = "" Then
        ToolTip = "Enter TechniqueDsc"
      End If

      Return ToolTip


    End Get
  End Property

  ''' <summary>
  ''' The item stores no parent links of its own and reads them from its collection; it gets Nothing
  ''' when no collection is attached.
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

End Class
