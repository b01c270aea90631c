' Wraps one ServiceType_SelectWithdrawalRequestTasksModel row so a list screen can show and edit
' it. Each model field gets a data property plus companion _Label, _Visible and _ToolTip
' properties, and each of those first asks a User* hook and then falls back to a built-in default.
' Every data setter writes through ItemModel and raises change notification. It then marks the
' model, this view model and, when attached, the parent collection as modified, and passes the old
' value to PropertyModified. The constructor does not assign ItemModel, and the setters
' dereference it without a null check, so a model must be assigned before any property is written.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class ServiceType_SelectWithdrawalRequestTasksViewModel
  Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

  ''' <summary>
  ''' Set by the constructor only outside design mode, so it is Nothing for design-time instances.
  ''' Setters use it to flag the collection as modified, and the parent relationship properties read
  ''' through it.
  ''' </summary>
  Public Property ParentCollection As ServiceType_SelectWithdrawalRequestTasksViewModelCollection

#Region " Model Properties "

  ''' <summary> Current ServiceType_SelectWithdrawalRequestTasksModel. This property provides access to the Model object </summary>
  Public Property ItemModel As ServiceType_SelectWithdrawalRequestTasksModel
    Get
      ' ItemModelBase is storage kept by the base class; this property gives typed access to the
      ' same object.
      Return ItemModelBase
    End Get
    Set(value As ServiceType_SelectWithdrawalRequestTasksModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary> Model Property Service Catagory </summary>
  <VSEditor("", "ServiceTypeCategory")>
  Public Property ServiceTypeCategory As Integer
    Get
      If Bootstrapper.isDesignMode Then
        'Put design time code here
        Return 1
      Else
        ' With no model assigned, the null-conditional access skips the read instead of
        ' dereferencing a missing model.
        Return ItemModel?.ServiceTypeCategory
      End If
    End Get
    Set(value As Integer)
      ' The old value is captured before the change so that PropertyModified can receive both
      ' states.
      Dim PrevValue = ItemModel.ServiceTypeCategory
      ' Change notification fires only when ChangePropertyValue reports a change. The four lines
      ' after the If still run when the same value is assigned again, so a no-op assignment still
      ' marks everything modified.
      If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
        RaisePropertyChanged("ServiceTypeCategory")
      End If
      ItemModel.MarkAsModified()
      ' Only attached items push the modified flag up. An item built with Attach False still keeps
      ' its ParentCollection reference but does not flag it.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ServiceTypeCategory", PrevValue, True)
    End Set
  End Property

  ''' <summary>
  ''' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the language table is
  ''' looked up by the property name, with the English text as the default.
  ''' </summary>
  Public ReadOnly Property ServiceTypeCategory_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("ServiceTypeCategory", Label) = False Then
        Label = Language.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
    Get
      ' Visibility codes: 0 hides, 1 shows, and 2 shows except in View mode when the value is
      ' empty. Any other code hides the field.
      Select Case UserCodeCheckVisibility("ServiceTypeCategory")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          ' Nothing compared with an Integer means 0, so in View mode under code 2 a category of 0
          ' is hidden and a category of 3 is shown.
          If ViewMode = ViewModeEnum.View AndAlso ServiceTypeCategory = Nothing Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_ToolTip As String
    Get
      ' An empty result from UserDefinedToolTip falls back to the generic "Enter ..." text.
      Dim ToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
      If ToolTip = "" Then ToolTip = "Enter ServiceTypeCategory"
      Return ToolTip
    End Get
  End Property

  ''' <summary> Model Property Service Type</summary>
  <VSEditor("", "ServiceType")>
  Public Property ServiceType As Guid
    Get
      If Bootstrapper.isDesignMode Then
        'Put design time code here
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return ItemModel?.ServiceType
      End If
    End Get
    Set(value As Guid)
      Dim PrevValue = ItemModel.ServiceType
      ' Same write sequence as ServiceTypeCategory: notification depends on an actual change,
      ' while the modified flags are always set.
      If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
        RaisePropertyChanged("ServiceType")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ServiceType", PrevValue, True)
    End Set
  End Property

  Public ReadOnly Property ServiceType_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("ServiceType", Label) = False Then
        Label = Language.GetLanguageString("ServiceType", "Service Type")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          ' Under code 2 in View mode, an unset service type (Guid.Empty) is hidden.
          If ViewMode = ViewModeEnum.View AndAlso ServiceType = Guid.Empty Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceType_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ServiceType")
      If ToolTip = "" Then ToolTip = "Enter ServiceType"
      Return ToolTip
    End Get
  End Property

  ''' <summary> Model Property ActivityDsc </summary>
  <VSEditor("", "ActivityDsc", MaxLength:=100)>
  Public Property ActivityDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        'Put design time code here
        Return "(ActivityDsc Value)"
      Else
        Return ItemModel?.ActivityDsc
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely, with no change, no notification and no modified
      ' flag. To clear the text, assign an empty string instead.
      If Not value Is Nothing Then
        Dim PrevValue As String = ItemModel.ActivityDsc
        If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
          RaisePropertyChanged("ActivityDsc")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ActivityDsc", PrevValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityDsc_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("ActivityDsc", Label) = False Then
        Label = Language.GetLanguageString("ActivityDsc", "Activity")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityDsc")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          ' VB string equality treats Nothing and "" as equal, so a missing description is hidden
          ' here just like an empty one.
          If ViewMode = ViewModeEnum.View AndAlso ActivityDsc = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ActivityDsc")
      If ToolTip = "" Then ToolTip = "Enter ActivityDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary> Model Property Leave Request Date </summary>
  Public ReadOnly Property LeaveRequestDate_Formatted As String
    Get
      Dim RetVal As String = ""
      ' A user formatter takes priority. Otherwise the date is rendered as two-digit day,
      ' abbreviated month name and two-digit year in the current UI culture, and the result stays
      ' empty when there is no date.
      If UserGetFormattedValue("LeaveRequestDate", RetVal) = False Then
        If LeaveRequestDate.HasValue Then
          RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
        End If
      End If
      Return RetVal
    End Get
  End Property

  ''' <summary> Model Property Leave Request Date </summary>
  <VSEditor("", "LeaveRequestDate")>
  Public Property LeaveRequestDate() As Date?
    Get
      If Bootstrapper.isDesignMode Then
        'Put design time code here
        Return CDate("01-Jan-2000")
      Else
        ' Returns Nothing both when no model is assigned and when the model holds no date.
        If ItemModel Is Nothing Then
          Return Nothing
        ElseIf ItemModel.LeaveRequestDate.HasValue Then
          Return ItemModel.LeaveRequestDate
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Date?)
      Dim PrevValue = ItemModel.LeaveRequestDate
      If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
        RaisePropertyChanged("LeaveRequestDate")
        ' The formatted text is derived from this date, so bindings to it must be told to refresh
        ' as well.
        RaisePropertyChanged("LeaveRequestDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LeaveRequestDate", PrevValue, True)
    End Set
  End Property

  Public ReadOnly Property LeaveRequestDate_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("LeaveRequestDate", Label) = False Then
        Label = Language.GetLanguageString("LeaveRequestDate", "Leave Request Date")
      End If
      Return Label
    End Get
  End Property

  ''' <summary>
  ''' Drives a checkbox that switches the optional date on or off; checked simply means a date is
  ''' present.
  ''' </summary>
  Public Property LeaveRequestDate_IsChecked As Boolean
    Get
      Return LeaveRequestDate.HasValue
    End Get
    Set(value As Boolean)
      Dim PrevValue As Boolean = LeaveRequestDate.HasValue
      If value = False Then
        ' Unchecking clears the date through the LeaveRequestDate setter, so the usual modified
        ' bookkeeping and notifications run there too.
        LeaveRequestDate = Nothing
      Else
        ' Checking always stamps today's date with the time removed, even if a different date was
        ' already set.
        LeaveRequestDate = Now.Date
      End If
      RaisePropertyChanged("LeaveRequestDate_IsChecked")
      ' Under visibility code 2, visibility depends on whether the date has a value, so it is
      ' refreshed whenever the checkbox changes.
      RaisePropertyChanged("LeaveRequestDate_Visible")
      ' The previous checked state, not the previous date, is reported for this pseudo-property.
      PropertyModified("LeaveRequestDate_IsChecked", PrevValue, True)
    End Set
  End Property

  Public ReadOnly Property LeaveRequestDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveRequestDate")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If ViewMode = ViewModeEnum.View AndAlso LeaveRequestDate.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LeaveRequestDate_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("LeaveRequestDate")
      If ToolTip = "" Then ToolTip = "Enter LeaveRequestDate"
      Return ToolTip
    End Get
  End Property


  ''' <summary> Model Property LeaveRequestInfo </summary>
  <VSEditor("", "LeaveRequestInfo", MaxLength:=1000)>
  Public Property LeaveRequestInfo As String
    Get
      If Bootstrapper.isDesignMode Then
        'Put design time code here
        Return "(LeaveRequestInfo Value)"
      Else
        Return ItemModel?.LeaveRequestInfo
      End If
    End Get
    Set(value As String)
      If Not value Is Nothing Then
        Dim PrevValue As String = ItemModel.LeaveRequestInfo
        ' Same pattern as ActivityDsc: a Nothing assignment is skipped before the model is
        ' touched.
        If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
          RaisePropertyChanged("LeaveRequestInfo")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("LeaveRequestInfo", PrevValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LeaveRequestInfo_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("LeaveRequestInfo", Label) = False Then
        Label = Language.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveRequestInfo")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          ' In View mode under code 2, both empty and missing text hide the field.
          If ViewMode = ViewModeEnum.View AndAlso LeaveRequestInfo = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LeaveRequestInfo_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("LeaveRequestInfo")
      If ToolTip = "" Then ToolTip = "Enter LeaveRequestInfo"
      Return ToolTip
    End Get
  End Property

  ''' <summary> Model Property First Name </summary>
  <VSEditor("", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      If Bootstrapper.isDesignMode Then
        'Put design time code here
        Return "(FirstName Value)"
      Else
        Return ItemModel?.FirstName
      End If
    End Get
    Set(value As String)
      ' Null assignments are dropped here, as for the other string properties, so the 30-character
      ' names are never set to Nothing from the view.
      If Not value Is Nothing Then
        Dim PrevValue As String = ItemModel.FirstName
        If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
          RaisePropertyChanged("FirstName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("FirstName", PrevValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property FirstName_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("FirstName", Label) = False Then
        Label = Language.GetLanguageString("FirstName", "First Name")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          ' Hidden in View mode only when visibility code 2 applies and the name is empty or
          ' missing.
          If ViewMode = ViewModeEnum.View AndAlso FirstName = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("FirstName")
      If ToolTip = "" Then ToolTip = "Enter FirstName"
      Return ToolTip
    End Get
  End Property

  ''' <summary> Model Property Last Name </summary>
  <VSEditor("", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      If Bootstrapper.isDesignMode Then
        'Put design time code here
        Return "(LastName Value)"
      Else
        Return ItemModel?.LastName
      End If
    End Get
    Set(value As String)
      If Not value Is Nothing Then
        Dim PrevValue As String = ItemModel.LastName
        If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
          RaisePropertyChanged("LastName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("LastName", PrevValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LastName_Label As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("LastName", Label) = False Then
        Label = Language.GetLanguageString("LastName", "Last Name")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          ' Same rule as FirstName: hidden under code 2 in View mode when the last name is empty
          ' or missing.
          If ViewMode = ViewModeEnum.View AndAlso LastName = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("LastName")
      If ToolTip = "" Then ToolTip = "Enter LastName"
      Return ToolTip
    End Get
  End Property

#End Region

#Region " Width/Height Properties "

  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive user width overrides the default; zero or a negative value falls back to 800.
      ' The hook is called twice when it wins.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth, with a fallback of 300.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 300
    End Get
  End Property

#End Region

#Region "Parent Relationship Properties"

  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' Without a collection, as in design mode, there is no parent record card to reach.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Delegates to the collection in the same way; returns Nothing when no collection is set.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

#End Region

#Region " ViewModel Constructor "

  ''' <summary> Creates a new instance of the ViewModel </summary>
  Public Sub New(ParentCollection As ServiceType_SelectWithdrawalRequestTasksViewModelCollection, Attach As Boolean)
    ' In design mode nothing is stored or attached, so ParentCollection stays Nothing and Attached
    ' keeps its default.
    If Bootstrapper.isDesignMode = False Then
      Me.ParentCollection = ParentCollection
      Attached = Attach
      If Attach Then
        ' Each attached construction appends this instance to the collection's vmList without
        ' checking whether it is already there.
        Me.ParentCollection.vmList.Add(Me)
      End If
    End If
    ' Runs in both modes, so the tab index and display name are set even for design-time
    ' instances.
    ViewModelInitialisation()
  End Sub

#End Region

#Region " ViewModel Initialisation "

  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0 'This is the default tab selected (Zero when last selected tab = 0)
    ItemTypeDsc = "ServiceType_SelectWithdrawalRequestTaskss" 'Default display name
    If Bootstrapper.isDesignMode = False Then
      ' The menu toolbar is built only at run time.
      DefineMenuToolBar()
    End If
  End Sub

#End Region

#Region " Design Mode Properties and Methods "

  ''' <summary>
  ''' Builds a throwaway instance for the designer: an empty collection, a view model and a blank
  ''' model. Because the constructor skips attaching in design mode, nothing is added to the
  ''' collection's vmList, and the getters return their placeholder values.
  ''' </summary>
  Public Shared ReadOnly Property ServiceType_SelectWithdrawalRequestTasksViewModel_DesignMode() As ServiceType_SelectWithdrawalRequestTasksViewModel
    Get
      Dim Collection As New ServiceType_SelectWithdrawalRequestTasksViewModelCollection()
      Dim ViewModel As New ServiceType_SelectWithdrawalRequestTasksViewModel(Collection, True)
      Dim Model As New ServiceType_SelectWithdrawalRequestTasksModel()
      ' The model is assigned after construction, which is the order ordinary callers must follow
      ' too before writing any property.
      ViewModel.ItemModel = Model
      Return ViewModel
    End Get
  End Property

#End Region

End Class
