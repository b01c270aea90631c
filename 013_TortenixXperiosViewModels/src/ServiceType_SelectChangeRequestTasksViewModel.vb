' Wraps one ServiceType_SelectChangeRequestTasksModel record as a bindable list item. Each field
' (activity, change request date and info, first and last name, service type and category) has a
' value property that reads and writes the model, plus label, visibility and tooltip properties.
' Those three ask the base class's user hooks first and fall back to defaults. Every write goes
' through ChangePropertyValue, then marks the model, this item and (when attached) the parent
' collection as modified, and reports the old value through PropertyModified. The constructor
' links the owning collection before calling InitialiseViewModel and DefineMenuToolBar, and design
' mode returns placeholder values instead of touching the model.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' Shared state lives in the base class: ParentListCollection and ItemModelBase hold the owner and
''' the record, and the typed properties below only expose them.
''' </summary>
Public Class ServiceType_SelectChangeRequestTasksViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Typed view of the base ParentListCollection. It stays unset when the constructor runs in
    ''' design mode, so setters check Attached before reaching it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ServiceType_SelectChangeRequestTasksViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Backing record for every field property below. The setter only replaces ItemModelBase and
    ''' raises no PropertyChanged, so bound values and visibilities are not refreshed by this
    ''' assignment alone.
    ''' </summary>
    Public Property ItemModel As ServiceType_SelectChangeRequestTasksModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ServiceType_SelectChangeRequestTasksModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            ' Design surfaces get a fixed placeholder so layouts render without a model.
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityDsc Value)"
            ' With no model the value is Nothing, which the SingleView visibility check treats the
            ' same as an empty string.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityDsc
        End Get
        Set(value As String)
            ' A Nothing value is ignored rather than stored, so this field can be cleared only by
            ' assigning an empty string.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            ' Captured before the write so PropertyModified can report the previous value.
            Dim oldValue As String = ItemModel.ActivityDsc
            ' PropertyChanged is raised only when ChangePropertyValue returns True. The modified
            ' flags that follow are set whatever it returns, so assigning the same value still
            ' marks the model, item and collection dirty.
            If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") = True Then RaisePropertyChanged("ActivityDsc")
            ItemModel.MarkAsModified
            ' Only items added to the collection's VmList in the constructor pass their dirty
            ' state up to the collection.
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ActivityDsc", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim result As String = ""
            ' A label supplied by UserGetLabelDsc wins. Otherwise the language lookup uses the
            ' field name as key and the English text as fallback.
            If UserGetLabelDsc("ActivityDsc", result) = False Then Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            ' A user-code visibility rule overrides everything. NotDefined hides the field in
            ' SingleView when it is empty (VB compares Nothing equal to "") and shows it in any
            ' other view mode. Any other enum value hides it.
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        If ActivityDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            ' User tooltip text takes precedence. An empty or Nothing result falls back to a
            ' generic prompt.
            Dim Result As String = UserDefinedToolTip("ActivityDsc")
            If Result = "" Then Result = "Enter ActivityDsc"
            Return Result
        End Get
    End Property




    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim Result As String = ""
            ' UserGetFormattedValue may supply the text. Otherwise the date becomes a two-digit
            ' day, the month name abbreviated in the current UI culture and a two-digit year,
            ' joined by hyphens. A missing date yields an empty string.
            If UserGetFormattedValue("ChangeRequestDate", Result) = False Then
                If ChangeRequestDate.HasValue = True Then Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("", "ChangeRequestDate")>
    Public Property ChangeRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            ' A model with no date yields Nothing, which the visibility and IsChecked properties
            ' read as unset.
            If ItemModel.ChangeRequestDate Is Nothing Then Return Nothing
            Return ItemModel.ChangeRequestDate
        End Get
        Set(value As Date?)
            ' Unlike the string fields, Nothing is accepted here and clears the date; only a
            ' missing model blocks the write.
            If ItemModel Is Nothing Then Return
            Dim oldValue As Date? = ItemModel.ChangeRequestDate
            If ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate") = True Then
                RaisePropertyChanged("ChangeRequestDate")
                ' The formatted text and the SingleView visibility both depend on the date, so
                ' they are refreshed together with it, but only on a real change.
                RaisePropertyChanged("ChangeRequestDate_Formatted")
                RaisePropertyChanged("ChangeRequestDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ChangeRequestDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim Result As String = ""
            If (UserGetLabelDsc("ChangeRequestDate", Result) = False) Then Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox projection of the date: True exactly when a date is set.
    ''' </summary>
    Public Property ChangeRequestDate_IsChecked() As Boolean
        Get
            Return (Me.ChangeRequestDate.HasValue = True)
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = (Me.ChangeRequestDate.HasValue = True)
            Dim temp As Date? = Me.ChangeRequestDate
            ' Unchecking clears the date. Checking always writes today's date with the time
            ' stripped, replacing any date already present. Both paths go through the
            ' ChangeRequestDate setter, so its notifications and modified flags fire as well.
            If value = False Then
                temp = Nothing
                Me.ChangeRequestDate = temp
            Else
                Me.ChangeRequestDate = Date.Now.Date
            End If
            ' Raised every time, even when the checked state did not change.
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            RaisePropertyChanged("ChangeRequestDate_Visible")
            Me.PropertyModified("ChangeRequestDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView an unset date hides the field; list views show it
                        ' regardless.
                        If Me.ChangeRequestDate Is Nothing = True Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ChangeRequestDate")
            If Result = "" Then Result = "Enter ChangeRequestDate"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Free text limited to 1000 characters by its editor attribute. Its setter follows the same
    ''' guard and dirty-tracking sequence as ActivityDsc.
    ''' </summary>
    <VSEditor("", "ChangeRequestInfo", MaxLength:=1000)>
    Public Property ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ChangeRequestInfo Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ChangeRequestInfo
        End Get
        Set(value As String)
            ' Nothing is dropped here too; an empty string is the way to clear the info text.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As String = ItemModel.ChangeRequestInfo
            If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") = True Then RaisePropertyChanged("ChangeRequestInfo")
            ItemModel.MarkAsModified
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ChangeRequestInfo", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ChangeRequestInfo", result) = False Then Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            Return result
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' Empty info text hides the field only in SingleView.
                        If ChangeRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ChangeRequestInfo")
            If Result = "" Then Result = "Enter ChangeRequestInfo"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Limited to 30 characters by its editor attribute; getter and setter follow the same pattern
    ''' as ActivityDsc.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(value As String)
            ' A Nothing name is ignored, so a bound control sending Nothing leaves the stored name
            ' unchanged.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As String = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") = True Then RaisePropertyChanged("FirstName")
            ItemModel.MarkAsModified
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("FirstName", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("FirstName", result) = False Then Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return result
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' An empty first name hides the field only in SingleView.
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
            Dim Result As String = UserDefinedToolTip("FirstName")
            If Result = "" Then Result = "Enter FirstName"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Limited to 30 characters by its editor attribute; same pattern as FirstName.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As String = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, value, "LastName") = True Then RaisePropertyChanged("LastName")
            ItemModel.MarkAsModified
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("LastName", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("LastName", result) = False Then Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return result
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' An empty last name hides the field only in SingleView.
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
            Dim Result As String = UserDefinedToolTip("LastName")
            If Result = "" Then Result = "Enter LastName"
            Return Result
        End Get
    End Property

    <VSEditor("", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            ' Design mode yields a parsed placeholder Guid rather than reading the model.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid is a structure, so Nothing here becomes its default value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ServiceType
        End Get
        Set(value As Guid)
            ' Guid cannot be Nothing, so the only guard is a missing model.
            If ItemModel Is Nothing Then Return
            Dim oldValue As Guid = ItemModel.ServiceType
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") = True Then RaisePropertyChanged("ServiceType")
            ItemModel.MarkAsModified()
            If Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ServiceType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim Result As String = ""
            If (UserGetLabelDsc("ServiceType", Result) = False) Then Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return Result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
                    ' Both view-mode cases are empty, so with no user rule the service type is
                    ' visible in every view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleView
                        Case TortenixCoreEnums.ViewModeEnum.ListView
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ServiceType")
            If Result = "" Then Result = "Enter ServiceType"
            Return Result
        End Get
    End Property

    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' For an Integer, Nothing becomes 0, so a missing model reads the same as a category
            ' of 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ServiceTypeCategory
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            Dim oldValue As Integer = ItemModel.ServiceTypeCategory
            If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") = True Then RaisePropertyChanged("ServiceTypeCategory")
            ItemModel.MarkAsModified()
            If Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ServiceTypeCategory", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim Result As String = ""
            If (UserGetLabelDsc("ServiceTypeCategory", Result) = False) Then Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return Result
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' Zero counts as unset. In SingleView a category of 0 (including the 0
                        ' returned when no model exists) hides the field, while a category of 3
                        ' stays visible.
                        If ServiceTypeCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ServiceTypeCategory")
            If Result = "" Then Result = "Enter ServiceTypeCategory"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Both parent accessors delegate to the owning collection and return Nothing for an item
    ''' without one.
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
    ''' Linking to the collection happens before InitialiseViewModel and DefineMenuToolBar, so those
    ''' calls can rely on ParentCollection and Attached. In design mode the item is never linked or
    ''' added to VmList, and Attached is left unset.
    ''' </summary>
    Public Sub New(ParentCollection As ServiceType_SelectChangeRequestTasksViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching appends this item to the collection's VmList. A detached item still keeps
            ' ParentListCollection but is not listed and does not flag the collection when edited.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ServiceType_SelectChangeRequestTaskss"

        InitialiseViewModel
        DefineMenuToolBar
    End Sub

    ''' <summary>
    ''' Factory for designers: builds an item over a new, empty collection and an empty model, so
    ''' design-time bindings resolve without a data source. Under design mode the constructor skips
    ''' linking, so the new collection does not list the item.
    ''' </summary>
    Public Shared ReadOnly Property ServiceType_SelectChangeRequestTasksViewModel_DesignMode As ServiceType_SelectChangeRequestTasksViewModel
        Get
            Dim vm As New ServiceType_SelectChangeRequestTasksViewModel(New ServiceType_SelectChangeRequestTasksViewModelCollection, True)
            Dim m As New ServiceType_SelectChangeRequestTasksModel()
            ' The model is assigned after construction, so InitialiseViewModel runs before any
            ' record is present.
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property

End Class
