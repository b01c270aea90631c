' Wraps one row of a select-pupils-by-debtor result (a pupil ID plus first and last name) as a
' bindable list item. Each value getter reads through ItemModel. Each setter writes into the
' model, marks the model, this item and an attached parent collection as modified, then reports
' the old value to PropertyModified. Label, visibility and tooltip properties consult user
' override hooks first and fall back to built-in defaults. In design mode the getters return
' placeholders, and the constructor skips parent wiring and toolbar setup.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class Application_SelectPupilsByDebtorViewModel
  Inherits ListItemBaseViewModel
  '***************************************************************************************************
  ' A list of fields from the ItemModel that are displayed on this ViewModel
  ' PupilID, FirstName, LastName
#Region "Parent Collection"
  ''' <summary>
  ''' Assigned only by the constructor outside design mode; setters dereference it whenever Attached
  ''' is True, so an attached item needs a non-null collection.
  ''' </summary>
  Public Property ParentCollection As Application_SelectPupilsByDebtorViewModelCollection
#End Region

#Region "Item Model"
  Public Property ItemModel As Application_SelectPupilsByDebtorModel
    Get
      ' DirectCast throws if ItemModelBase holds a different model type; a Nothing base simply
      ' yields Nothing.
      Return DirectCast(ItemModelBase, Application_SelectPupilsByDebtorModel)
    End Get
    Set(value As Application_SelectPupilsByDebtorModel)
      ItemModelBase = value
    End Set
  End Property
#End Region

#Region "Getters / Setters"
#Region "PupilID user fields PupilID PupilID_Label PupilID_IsChecked PupilID_Visible PupilID_ToolTip"
#Region "PupilID property add MVVM methods and attributes here..."
  <VSEditor("", "PupilID")>
  Public Property PupilID As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a fixed placeholder so the designer has a value to bind without any
        ' model.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Without a model the getter yields Nothing instead of throwing.
      If ItemModel IsNot Nothing Then
        If ItemModel.PupilID Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PupilID
        End If
      End If
      Return Nothing
    End Get
    Set(value As Guid?)
      ' The setter assumes ItemModel is present; the prior value is captured so PropertyModified
      ' can receive it.
      Dim beforeValue As Guid? = ItemModel.PupilID
      'Default ChangePropertyValue method, modify as required
      If Me.ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
        RaisePropertyChanged("PupilID")
      End If
      ' The modified flags are set even when ChangePropertyValue reports no change, so reassigning
      ' the same value still marks the item dirty.
      ItemModel.MarkAsModified()
      ' Only attached items push dirtiness up to the collection; detached items may have no
      ' ParentCollection.
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      'Add your logic to handle the PupilID being set
      PropertyModified("PupilID", beforeValue, True)
    End Set
  End Property
#End Region

  Public ReadOnly Property PupilID_Label As String
    Get
      Dim Result As String = ""
      ' UserGetLabelDsc returns True when it has filled Result; otherwise the localised lookup is
      ' used, with the English text as its fallback.
      If Not UserGetLabelDsc("PupilID", Result) Then
        Result = Language.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return Result
    End Get
  End Property

  Public Property PupilID_IsChecked As Boolean
    Get
      ' Checked state is derived purely from whether a PupilID is present.
      Return PupilID IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim beforeValue As Boolean = PupilID IsNot Nothing
      ' Unchecking clears PupilID through its setter, which also marks the item modified; checking
      ' does nothing because there is no earlier ID to restore.
      If Not value Then
        PupilID = Nothing
      Else
      End If
      RaisePropertyChanged("PupilID_IsChecked")
      ' Visibility is re-raised because, in User view mode, it depends on PupilID being present.
      RaisePropertyChanged("PupilID_Visible")
      PropertyModified("PupilID_IsChecked", beforeValue, True)
    End Set
  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      ' A True or False result from the user hook wins outright. Default applies the view-mode
      ' rule: in User mode with PupilID Nothing the field is hidden, and in any other mode it is
      ' shown.
      Select Case UserCodeCheckVisibility("PupilID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default logic below, modify as required
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.User Then
            Return PupilID IsNot Nothing
          Else
            Return True
          End If
      End Select
      ' Reached only if the hook returns a value outside the three handled cases.
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("PupilID")
      'Default Tooltip logic, modify as required
      If Result = "" Then
        Result = "Enter PupilID"
      End If
      Return Result
    End Get
  End Property

#End Region
#Region "FirstName user fields inc length FirstName FirstName_Label FirstName_Visible FirstName_ToolTip"
#Region "FirstName property add MVVM methods and attributes here..."
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.FirstName
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely, with no change and no modified flags. An empty
      ' string is still applied.
      If value IsNot Nothing Then
        Dim beforeValue As String = ItemModel.FirstName
        'Default ChangePropertyValue method, modify as required
        If Me.ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
          RaisePropertyChanged("FirstName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        'Add your logic to handle the FirstName being set
        PropertyModified("FirstName", beforeValue, True)
      End If
    End Set
  End Property
#End Region

  Public ReadOnly Property FirstName_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("FirstName", Result) Then
        Result = Language.GetLanguageString("FirstName", "First Name")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default logic below, modify as required
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.User Then
            ' VB string comparison treats Nothing as equal to "", so a missing name also hides the
            ' field in User mode.
            Return FirstName <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("FirstName")
      'Default Tooltip logic, modify as required
      If Result = "" Then
        Result = "Enter FirstName"
      End If
      Return Result
    End Get
  End Property

#End Region
#Region "LastName user fields inc length LastName LastName_Label LastName_Visible LastName_ToolTip"
#Region "LastName property add MVVM methods and attributes here..."
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.LastName
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Same rule as FirstName: Nothing is ignored, and any other string is written and marks the
      ' item modified.
      If value IsNot Nothing Then
        Dim beforeValue As String = ItemModel.LastName
        'Default ChangePropertyValue method, modify as required
        If Me.ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
          RaisePropertyChanged("LastName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        'Add your logic to handle the LastName being set
        PropertyModified("LastName", beforeValue, True)
      End If
    End Set
  End Property
#End Region

  Public ReadOnly Property LastName_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("LastName", Result) Then
        Result = Language.GetLanguageString("LastName", "Last Name")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          'Default logic below, modify as required
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.User Then
            Return LastName <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("LastName")
      'Default Tooltip logic, modify as required
      If Result = "" Then
        Result = "Enter LastName"
      End If
      Return Result
    End Get
  End Property

#End Region
#End Region

#Region "Form Dimensions"
  Public ReadOnly Property FormWidth As Integer
    Get
      ' The user width is used only when positive; zero or negative falls back to 800. The hook is
      ' called twice.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      End If
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' The same positive-only override applies to height, with 300 as the fallback.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      End If
      Return 300
    End Get
  End Property
#End Region

#Region "Default EntityVM ParentVM methods and properties"
#Region "ParentVM methods and properties"
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' Items without a collection, such as design-mode instances, report no parent record card.
      If ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region
#End Region

#Region "Constructors"
  Public Sub New(ParentCollection As Application_SelectPupilsByDebtorViewModelCollection, Attach As Boolean)
    ' In design mode ParentCollection stays Nothing and the item is never added to a list.
    If Not Bootstrapper.isDesignMode Then
      Me.ParentCollection = ParentCollection
      'This calls determines how the ViewModel is added to the collection
      Attached = Attach
      If Attach Then
        ' Attached items add themselves to vmList, so callers passing Attach True must not add the
        ' item again, or it would appear twice.
        Me.ParentCollection.vmList.Add(Me)
      End If
    End If

    ' Runs in both modes; only the toolbar definition is limited to runtime.
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
    'Default selected tab
    SelectedTabIndex = 0
    ItemTypeDsc = "Application_SelectPupilsByDebtors"
    If Not Bootstrapper.isDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub
#End Region

#Region "DESIGN TIME DATA"
  Public Shared ReadOnly Property Application_SelectPupilsByDebtorViewModel_DesignMode As Application_SelectPupilsByDebtorViewModel
    Get
      ' Although True is passed, design mode skips the add, so the new collection stays empty. The
      ' blank model lets the getters fall through to their placeholders.
      Dim DesignViewModel As New Application_SelectPupilsByDebtorViewModel(New Application_SelectPupilsByDebtorViewModelCollection, True)
      Dim vm As New Application_SelectPupilsByDebtorModel
      DesignViewModel.ItemModel = vm
      Return DesignViewModel
    End Get
  End Property
#End Region
End Class
