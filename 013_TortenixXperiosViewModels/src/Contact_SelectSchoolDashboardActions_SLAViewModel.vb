Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports System.Threading

''' <summary>
''' List of SLA item view models for one dashboard contact. Its items are filled only through
''' LoadListAsync.
''' </summary>
Public Class Contact_SelectSchoolDashboardActions_SLAViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectSchoolDashboardActions_SLAViewModel)

    ''' <summary>
    ''' Parameterless constructor. It runs neither InitialiseViewModel nor DefineMenuToolBar and
    ''' leaves every parent unset.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Parents are assigned before InitialiseViewModel and DefineMenuToolBar, so both run with the
    ''' final parent context. In this form there is no updateable parent.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' This constructor would be used when a single collection container (i.e. this viewmodel collection, typically bound to a grid) provided the UI parent record/
        ' context.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        ' This constructor is used when opening a record from a grid for updating.
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so both
        ' refer to the same object.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

#Region "Hydrate Collection"

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Replaces the whole list with one attached item view model per record, then raises the list
    ''' notification and refreshes.
    ''' </summary>
    Protected Friend Async Function LoadListAsync(ModelList As List(Of Contact_SelectSchoolDashboardActions_SLAModel)) As Task

        ' Clearing first makes a reload replace the list rather than append to it. If an item's
        ' data load throws, VmList keeps the items built so far, including the one that failed,
        ' and the notification and refresh below are skipped.
        VmList.Clear()
        For Each RS In ModelList
            ' The constructor with Attach set to True already appends the new item to VmList, so
            ' this loop never adds it itself. ItemModel is assigned only after the constructor has
            ' run, so InitialiseViewModel and DefineMenuToolBar see an item with no model, and
            ' every field getter returns its empty default at that point.
            Dim NewRS As New Contact_SelectSchoolDashboardActions_SLAViewModel(Me, True) With {.ItemModel = RS}
            ' Items load one at a time in ModelList order, so VmList keeps the record order. An
            ' empty ModelList leaves VmList empty but still raises the notification and refreshes.
            ' A ModelList of Nothing throws at the For Each, after the clear.
            Await NewRS.InitialiseDataloadAsync
        Next

        'Rehydrate the UI list of ViewModels
        RaisePropertyChanged("vmList")

        ' The refresh runs once, after every item has finished loading, and passes First as the
        ' current-record setting.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#End Region

End Class

''' <summary>
''' Wraps one Contact_SelectSchoolDashboardActions_SLAModel. When ItemModel is Nothing, every field
''' getter returns its type's default and every setter does nothing.
''' </summary>
Public Class Contact_SelectSchoolDashboardActions_SLAViewModel
    Inherits ListItemBaseViewModel

    Public Sub New(ParentCollection As Contact_SelectSchoolDashboardActions_SLAViewModelCollection, Attach As Boolean)

        ' In design mode the item is neither attached nor linked to a collection.
        ' ParentCollection, ParentUpdateableViewModel and ParentContainerViewModel all return
        ' Nothing for such an item.
        If Not BootStrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' The item joins its parent's list during construction, so callers must not add it to
            ' VmList again.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "Contact_SelectSchoolDashboardActions_SLAs"

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

#Region "Parent Objects"
    ''' <summary>
    ''' Typed view of ParentListCollection. It stays Nothing for items built in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Contact_SelectSchoolDashboardActions_SLAViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

#End Region

#Region "Model Management"

    ''' <summary>
    ''' Stored in ItemModelBase. LoadListAsync assigns it only after the item has been constructed
    ''' and attached.
    ''' </summary>
    Public Property ItemModel() As Contact_SelectSchoolDashboardActions_SLAModel
        Get
            Return me.ItemModelBase
        End Get
        Set(newValue As Contact_SelectSchoolDashboardActions_SLAModel)
            Me.ItemModelBase = newValue
        End Set
    End Property

#End Region

#Region "ViewModel Transaction Commands"

#End Region


#Region "Control Properties"


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AcademicYear
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid)
            ' With no model the assignment is silently dropped, and no notification is raised.
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.Guid = ItemModel.AcademicYear
            ' Change notification is raised only when ChangePropertyValue reports a change, so
            ' setting the same value again raises nothing.
            If ChangePropertyValue(ItemModel.AcademicYear, Value, "AcademicYear") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim ValueRet As String = ""
            ' A user-defined label takes precedence. The language lookup, keyed by the field name,
            ' runs only when UserGetLabelDsc returns False.
            If Not (UserGetLabelDsc("AcademicYear", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ValueRet
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' A user visibility override wins. UseInbuilt shows this field in every view mode, and
            ' any other result hides it.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("AcademicYear")
            ' An empty user tooltip falls back to "Enter" plus the field name. Because VB treats
            ' Nothing = "" as True, a Nothing tooltip falls back as well.
            If RetValue = "" Then RetValue = "Enter AcademicYear"
            Return RetValue
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo() As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AcademicYearNo
                Else
                    ' For an Int32, Nothing is 0, so a missing model reads as year number 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Int32)
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.Int32 = ItemModel.AcademicYearNo
            If ChangePropertyValue(ItemModel.AcademicYearNo, Value, "AcademicYearNo") Then
                RaisePropertyChanged("AcademicYearNo")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property AcademicYearNo_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("AcademicYearNo", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return ValueRet
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property AcademicYearNo_Visible() As Boolean
        Get
            ' Unlike AcademicYear, the inbuilt rule hides this field in ViewMode when it is empty.
            ' Every other view mode shows it.
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Nothing compares as 0 here. A year number of 0, including the
                            ' missing-model case, hides the field in ViewMode.
                            If AcademicYearNo = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AcademicYearNo_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("AcademicYearNo")
            If RetValue = "" Then RetValue = "Enter AcademicYearNo"
            Return RetValue
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Formatted() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetFormattedValue("AgreementDate", ValueRet)) Then
                ' Under an English UI culture the design-mode date gives "01-Jan-00". The month
                ' abbreviation follows CurrentUICulture, not CurrentCulture. With no model, the
                ' text shows DateTime.MinValue as "01-Jan-01".
                ValueRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementDate)
            End If

            Return ValueRet
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblSLA", "AgreementDate")>
    Public Property AgreementDate() As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AgreementDate
                Else
                    ' For a DateTime, Nothing is DateTime.MinValue, not a null. A missing model
                    ' therefore reads as 1 January 0001.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.DateTime)
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.DateTime = ItemModel.AgreementDate
            If ChangePropertyValue(ItemModel.AgreementDate, Value, "AgreementDate") Then
                RaisePropertyChanged("AgreementDate")
                ' AgreementDate_Formatted is derived from AgreementDate, so bindings to it must be
                ' told about the change as well.
                RaisePropertyChanged("AgreementDate_Formatted")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property AgreementDate_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("AgreementDate", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
            End If
            Return ValueRet
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Comparing with Nothing tests against DateTime.MinValue. An unset
                            ' date, or a missing model, hides the field in ViewMode.
                            If AgreementDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AgreementDate_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("AgreementDate")
            If RetValue = "" Then RetValue = "Enter AgreementDate"
            Return RetValue
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("", "ContactID")>
    Public Property ContactID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns Nothing both when the model's ContactID has no value and when there
                    ' is no model. Callers test it with Is Nothing.
                    If ItemModel.ContactID Is Nothing Then
                        Return Nothing
                    Else
                        Return ItemModel.ContactID
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.Nullable(Of System.Guid) = ItemModel.ContactID
            If ChangePropertyValue(ItemModel.ContactID, Value, "ContactID") Then
                RaisePropertyChanged("ContactID")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("ContactID", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return ValueRet
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' ContactID is nullable, so only a missing value, or a missing model,
                            ' hides the field in ViewMode.
                            If ContactID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("ContactID")
            If RetValue = "" Then RetValue = "Enter ContactID"
            Return RetValue
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblContact", "ContactName", maxLength:=100)>
    Public Property ContactName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.String)
            ' Nothing is ignored, so the name can be set to "" but never cleared back to Nothing
            ' through this property. A missing model also drops the assignment.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.String = ItemModel.ContactName
            If ChangePropertyValue(ItemModel.ContactName, Value, "ContactName") Then
                RaisePropertyChanged("ContactName")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("ContactName", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return ValueRet
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' VB string comparison treats Nothing as equal to "". Both a null name
                            ' and an empty name hide the field in ViewMode.
                            If ContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ContactName_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("ContactName")
            If RetValue = "" Then RetValue = "Enter ContactName"
            Return RetValue
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceTypeCategory
                Else
                    ' For a Byte, Nothing is 0, so a missing model reads as category 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Byte)
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.Byte = ItemModel.ServiceTypeCategory
            If ChangePropertyValue(ItemModel.ServiceTypeCategory, Value, "ServiceTypeCategory") Then
                RaisePropertyChanged("ServiceTypeCategory")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("ServiceTypeCategory", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return ValueRet
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            ' Same rule as AcademicYear: shown in every view mode unless overridden, and hidden
            ' for an unrecognised result.
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("ServiceTypeCategory")
            If RetValue = "" Then RetValue = "Enter ServiceTypeCategory"
            Return RetValue
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblServiceType", "ServiceTypeDsc", maxLength:=100)>
    Public Property ServiceTypeDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceTypeDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.String)
            ' Nothing is ignored, as for ContactName: the description can be emptied with "" but
            ' not set to Nothing.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.String = ItemModel.ServiceTypeDsc
            If ChangePropertyValue(ItemModel.ServiceTypeDsc, Value, "ServiceTypeDsc") Then
                RaisePropertyChanged("ServiceTypeDsc")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property ServiceTypeDsc_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("ServiceTypeDsc", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return ValueRet
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Same rule as ContactName: a null or empty description hides the
                            ' field in ViewMode.
                            If ServiceTypeDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ServiceTypeDsc_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("ServiceTypeDsc")
            If RetValue = "" Then RetValue = "Enter ServiceTypeDsc"
            Return RetValue
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblSLA", "SLA")>
    Public Property SLA() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SLA
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.Guid = ItemModel.SLA
            If ChangePropertyValue(ItemModel.SLA, Value, "SLA") Then
                RaisePropertyChanged("SLA")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property SLA_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("SLA", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("SLA", "SLA")
            End If
            Return ValueRet
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property SLA_Visible() As Boolean
        Get
            ' Same rule as AcademicYear: shown in every view mode unless overridden, and hidden
            ' for an unrecognised result.
            Select Case UserCodeCheckVisibility("SLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property SLA_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("SLA")
            If RetValue = "" Then RetValue = "Enter SLA"
            Return RetValue
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <VSEditor("tblSLA", "VenueContactID")>
    Public Property VenueContactID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VenueContactID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim CurrentValue As System.Guid = ItemModel.VenueContactID
            If ChangePropertyValue(ItemModel.VenueContactID, Value, "VenueContactID") Then
                RaisePropertyChanged("VenueContactID")
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property VenueContactID_Label() As String
        Get
            Dim ValueRet As String = ""
            If Not (UserGetLabelDsc("VenueContactID", ValueRet)) Then
                ValueRet = xperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return ValueRet
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property VenueContactID_Visible() As Boolean
        Get
            ' Same rule as AcademicYear: shown in every view mode unless overridden, and hidden
            ' for an unrecognised result.
            Select Case UserCodeCheckVisibility("VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInbuilt
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VenueContactID_ToolTip() As String
        Get
            Dim RetValue As String = UserDefinedToolTip("VenueContactID")
            If RetValue = "" Then RetValue = "Enter VenueContactID"
            Return RetValue
        End Get
    End Property
#End Region

#Region "Attached UpdateableViewModel Business Logic Methods & Properties"
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Needed because design-mode items have no collection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
#End Region

#Region "Attached ContainerViewModel Business Logic Methods & Properties"

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' Needed because design-mode items have no collection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

End Class
