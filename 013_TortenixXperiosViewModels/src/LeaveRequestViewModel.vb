' Binds one leave request record to the UI. Each column is a property with its own label, tooltip
' and visibility properties, and each date column also has a formatted-text property. Reads come
' from the loaded LeaveRequestModel and fall back to the lookup row when no full model is loaded.
' Writes go only to the loaded model and mark the item, the model and an attached parent
' collection as modified. Read-only properties further down show columns of the selected
' non-working-time entry, taken from a lookup list that the item shares with its parent
' collection. Loading goes through GetItemAsync, which fetches by key and clears Modified last;
' saving wraps the proxy update in user-code hooks and then pushes a snapshot or a delete to the
' sync store.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LeaveRequestViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Private Declarations"
    ''' <summary>
    ''' Backing store for the non-working-time lookup list. The getter reads it only when
    ''' ParentCollection is Nothing; otherwise the collection's list is returned.
    ''' </summary>
    Private m_NonWorkingTimeLK As List(Of LKNonWorkingTimeViewModel)
    Private m_NonWorkingTime_NonWorkingTimeLK As LKNonWorkingTimeViewModel
#End Region

#Region "View Model Properties / Text"

#Region ""

    ''' <summary>
    ''' Typed view of the list this item belongs to. It is Nothing for a standalone item, and the
    ''' members below test for that before using it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As LeaveRequestViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Exposes the base-stored model as a typed LeaveRequestModel, with ItemModelBase as the only
    ''' store. Base-class code and this class therefore read and replace the same object.
    ''' </summary>
    Public Shadows Property ItemModel As LeaveRequestModel
        Get
            Return ItemModelBase
        End Get
        Set(value As LeaveRequestModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "All Properties"
''' <summary>
''' The pattern here repeats for every editable column. Design mode returns a fixed placeholder, and
''' a loaded ItemModel wins. Otherwise the value is read by column name from the lookup row, and
''' when that is also missing the type's default is returned.
''' </summary>
<VSEditor("tblLeaveRequest", "Approved")>     Public Property Approved As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If ItemModel IsNot Nothing Then
                Return ItemModel.Approved
            End If

            ' With neither a loaded model nor a lookup row, If(..., Nothing) yields Boolean's
            ' default, which is False.
            Return If(LKLeaveRequestViewModel IsNot Nothing, LKLeaveRequestViewModel.GetValue(Of Boolean)("Approved"), Nothing)
        End Get
        Set(value As Boolean)
            ' Writes are ignored while no full model is loaded, so these setters cannot edit a
            ' lookup-only item.
            If ItemModel IsNot Nothing Then
                Dim curValue As Boolean = ItemModel.Approved
                ' Change notification fires only when ChangePropertyValue reports a change. The
                ' model, collection and item are still marked modified, and PropertyModified still
                ' runs, even when the same value is written again.
                If ChangePropertyValue(ItemModel.Approved, value, "Approved") Then
                    RaisePropertyChanged("Approved")
                End If
                ItemModel.MarkAsModified()
                ' The collection flag is set only for attached items, because a detached item is
                ' not in ParentCollection.VmList and ParentCollection may be Nothing.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' curValue was captured before ChangePropertyValue ran, so the hook receives the
                ' real old value together with the property name.
                PropertyModified(Of Boolean)("Approved", curValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-code override through UserGetLabelDsc wins when it returns True. Otherwise the
    ''' localized string for the column key is used, with the English caption as the default.
    ''' </summary>
    Public ReadOnly Property Approved_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Approved", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("Approved", "Approved")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Approved_Visible As Boolean
        Get
            ' Visibility is decided in two steps. User code may force Hide or Show, and only when
            ' it returns Notspecified does ViewMode decide; for this column every mode shows it.
            ' Any other result reaches the end of the getter, where VB returns False.
            Select Case UserCodeCheckVisibility("Approved")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Approved_ToolTip As String
        Get
            ' An empty user-defined tip counts as none, so the localized key '<column>_ToolTip' is
            ' looked up instead, defaulting to 'Enter' followed by the caption.
            Dim TipDsc As String = UserDefinedToolTip("Approved")
            If TipDsc = "" Then
                TipDsc =  XperiosLanguage.GetLanguageString("Approved_ToolTip", "Enter Approved")
            End If
            Return TipDsc
        End Get
    End Property

''' <summary>
''' Primary key of the request. GetItemAsync called without an ID fetches by this value.
''' </summary>
<VSEditor("tblLeaveRequest", "LeaveRequest")>         Public Property LeaveRequest As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequest
            End If

            ' Unlike the other columns, this fallback reads the lookup row's 'ID' column, so a
            ' lookup-only item can still supply its key to EnsureItemLoadedAsync.
            Return If(LKLeaveRequestViewModel IsNot Nothing, LKLeaveRequestViewModel.GetValue(Of Guid)("ID"), Nothing)
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim curValue As Guid = ItemModel.LeaveRequest
                If ChangePropertyValue(ItemModel.LeaveRequest, value, "LeaveRequest") Then
                    RaisePropertyChanged("LeaveRequest")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("LeaveRequest", curValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveRequest_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("LeaveRequest", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("LeaveRequest", "Leave Request")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property LeaveRequest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveRequest_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("LeaveRequest")
            If TipDsc = "" Then
                TipDsc =  XperiosLanguage.GetLanguageString("LeaveRequest_ToolTip", "Enter Leave Request")
            End If
            Return TipDsc
        End Get
    End Property

''' <summary>
''' Foreign key to a non-working-time entry. The lookup-dependent properties further down describe
''' the entry it selects.
''' </summary>
<VSEditor("tblLeaveRequest", "NonWorkingTime")>         Public Property NonWorkingTime As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.NonWorkingTime
            End If

            ' Without a loaded model, the key comes from the NonWorkingTime column of the lookup
            ' row.
            Return If(LKLeaveRequestViewModel IsNot Nothing, LKLeaveRequestViewModel.GetValue(Of Guid)("NonWorkingTime"), Nothing)
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim curValue As Guid = ItemModel.NonWorkingTime
                If ChangePropertyValue(ItemModel.NonWorkingTime, value, "NonWorkingTime") Then
                    RaisePropertyChanged("NonWorkingTime")
                    ' The selected lookup entry depends on this key, so its binding is told to
                    ' re-read too.
                    RaisePropertyChanged("NonWorkingTime_NonWorkingTimeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("NonWorkingTime", curValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NonWorkingTime_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("NonWorkingTime", "Non Working Time")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("NonWorkingTime")
            If TipDsc = "" Then
                TipDsc =  XperiosLanguage.GetLanguageString("NonWorkingTime_ToolTip", "Enter Non Working Time")
            End If
            Return TipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for RequestDate. User code can supply its own formatting; otherwise the date is
    ''' formatted in the current UI culture as two-digit day, abbreviated month name and two-digit
    ''' year, joined by hyphens.
    ''' </summary>
    Public ReadOnly Property RequestDate_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not UserGetFormattedValue("RequestDate", tmpValue) Then
                tmpValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.RequestDate)
            End If
            Return tmpValue
        End Get
    End Property

<VSEditor("tblLeaveRequest", "RequestDate")>         Public Property RequestDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestDate
            End If

            Return If(LKLeaveRequestViewModel IsNot Nothing, LKLeaveRequestViewModel.GetValue(Of Date)("RequestDate"), Nothing)
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim curValue As Date = ItemModel.RequestDate
                If ChangePropertyValue(ItemModel.RequestDate, value, "RequestDate") Then
                    RaisePropertyChanged("RequestDate")
                    ' The formatted text is derived from RequestDate, so it is refreshed whenever
                    ' RequestDate actually changes.
                    RaisePropertyChanged("RequestDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date)("RequestDate", curValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("RequestDate", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            ' In AddMode, a RequestDate still equal to Nothing (Date's default
                            ' value) means none has been entered, so the field stays hidden until
                            ' one is set. Every other mode shows it.
                            Return If(Me.RequestDate = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestDate_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("RequestDate")
            If TipDsc = "" Then
                TipDsc =  XperiosLanguage.GetLanguageString("RequestDate_ToolTip", "Enter Request Date")
            End If
            Return TipDsc
        End Get
    End Property

    Public ReadOnly Property ResponseBy_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not UserGetFormattedValue("ResponseBy", tmpValue) Then
                ' ResponseBy is nullable, so with no value the display text stays empty instead of
                ' formatting a default date.
                If ResponseBy.HasValue Then
                    tmpValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResponseBy)
                End If
            End If
            Return tmpValue
        End Get
    End Property

''' <summary>
''' Optional responder date stored as Date?. The getter returns Nothing whenever the loaded model
''' has no value.
''' </summary>
<VSEditor("tblLeaveRequest", "ResponseBy")>         Public Shadows Property ResponseBy As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            If ItemModel IsNot Nothing Then
                If ItemModel.ResponseBy.HasValue Then
                    Return ItemModel.ResponseBy
                Else
                    Return Nothing
                End If
            End If

            ' GetValue(Of Date?) keeps a missing response date null when only the lookup row is
            ' available.
            Return If(LKLeaveRequestViewModel IsNot Nothing, LKLeaveRequestViewModel.GetValue(Of Date?)("ResponseBy"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curValue As Date? = ItemModel.ResponseBy
                If ChangePropertyValue(ItemModel.ResponseBy, value, "ResponseBy") Then
                    RaisePropertyChanged("ResponseBy")
                    RaisePropertyChanged("ResponseBy_Formatted")
                    ' In AddMode, visibility depends on whether a value exists, so
                    ' ResponseBy_Visible is refreshed on every actual change.
                    RaisePropertyChanged("ResponseBy_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("ResponseBy", curValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResponseBy_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResponseBy", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("ResponseBy", "Response By")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ResponseBy: checked means a date is present. For example, ticking it on an
    ''' empty request in AddMode stores today's date at midnight and flips ResponseBy_Visible from
    ''' False to True; unticking clears the date again.
    ''' </summary>
    Public Property ResponseBy_IsChecked As Boolean
        Get
                Return Me.ResponseBy IsNot Nothing
        End Get
        Set (value As Boolean)
            ' The old checked state must be read before the assignment below changes ResponseBy.
            Dim oldValue As Boolean = Me.ResponseBy IsNot Nothing
            ' CType(Nothing, Date?) makes the If operator's result type Date?, so unticking stores
            ' a real null. Without it, Nothing would become Date's default value, the nullable
            ' would hold a value, and the box would read back as still checked.
            Me.ResponseBy = If(value, DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("ResponseBy_IsChecked")
            RaisePropertyChanged("ResponseBy_Visible")
            ' These notifications and PropertyModified run even when ItemModel is Nothing and the
            ' ResponseBy setter ignored the write.
            PropertyModified(Of Boolean)("ResponseBy_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResponseBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResponseBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            ' A null ResponseBy hides the field in AddMode; ticking
                            ' ResponseBy_IsChecked stores a date and brings it back.
                            Return If(Me.ResponseBy Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property ResponseBy_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("ResponseBy")
            If TipDsc = "" Then
                TipDsc =  XperiosLanguage.GetLanguageString("ResponseBy_ToolTip", "Enter Response By")
            End If
            Return TipDsc
        End Get
    End Property

    Public ReadOnly Property ResponseDate_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not UserGetFormattedValue("ResponseDate", tmpValue) Then
                If ResponseDate.HasValue Then
                    tmpValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResponseDate)
                End If
            End If
            Return tmpValue
        End Get
    End Property

''' <summary>
''' Response date works exactly like ResponseBy: nullable storage, empty formatted text when unset,
''' a checkbox view, and AddMode visibility that depends on having a value.
''' </summary>
<VSEditor("tblLeaveRequest", "ResponseDate")>         Public Shadows Property ResponseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            If ItemModel IsNot Nothing Then
                If ItemModel.ResponseDate.HasValue Then
                    Return ItemModel.ResponseDate
                Else
                    Return Nothing
                End If
            End If

            Return If(LKLeaveRequestViewModel IsNot Nothing, LKLeaveRequestViewModel.GetValue(Of Date?)("ResponseDate"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curValue As Date? = ItemModel.ResponseDate
                If ChangePropertyValue(ItemModel.ResponseDate, value, "ResponseDate") Then
                    RaisePropertyChanged("ResponseDate")
                    RaisePropertyChanged("ResponseDate_Formatted")
                    RaisePropertyChanged("ResponseDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("ResponseDate", curValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResponseDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResponseDate", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("ResponseDate", "Response Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public Property ResponseDate_IsChecked As Boolean
        Get
                Return Me.ResponseDate IsNot Nothing
        End Get
        Set (value As Boolean)
            Dim oldValue As Boolean = Me.ResponseDate IsNot Nothing
            ' Ticking stores today's date. The Date? cast keeps an untick as a true null, as in
            ' ResponseBy_IsChecked.
            Me.ResponseDate = If(value, DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("ResponseDate_IsChecked")
            RaisePropertyChanged("ResponseDate_Visible")
            PropertyModified(Of Boolean)("ResponseDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            Return If(Me.ResponseDate Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property ResponseDate_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("ResponseDate")
            If TipDsc = "" Then
                TipDsc =  XperiosLanguage.GetLanguageString("ResponseDate_ToolTip", "Enter Response Date")
            End If
            Return TipDsc
        End Get
    End Property

#End Region
#End Region

    ''' <summary>
    ''' Typed access to the lookup row passed to the constructor or created by InitLookupViewModel.
    ''' The column getters above fall back to it when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKLeaveRequestViewModel As LKLeaveRequestViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Normally a listmodifyitem is attached to its ViewModelCollection and each list
            ' knows its parent. We need to go further up the chain by getting the Root from
            ' the the ParentCollection which in turn knows this items Parent
            If ParentCollection Is Nothing Then
                ' A standalone item has no collection to ask, so it reports no root.
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection may be Nothing only when Attach is False, because attaching adds the item
    ''' to ParentCollection.VmList.
    ''' </summary>
    Public Sub New(ParentCollection As LeaveRequestViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()

        ' All context fields are set before InitialiseViewModel runs, so it works on a fully
        ' populated item.
        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection; the null-conditional leaves it
        ' Nothing for a standalone item.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "LeaveRequests"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Overrides the base hook to supply an LKLeaveRequestViewModel that wraps a new, empty
    ''' LKLeaveRequestModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim tmp As New LKLeaveRequestViewModel
        tmp.LKLeaveRequestModel = New LKLeaveRequestModel
        LKViewModel = tmp
    End Sub

    ''' <summary>
    ''' With a parent collection, the collection's list is returned, so all its items share one
    ''' loaded set. A standalone item uses the local field.
    ''' </summary>
    Public Property NonWorkingTimeLK As List(Of LKNonWorkingTimeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.NonWorkingTimeLK
            End If
            Return m_NonWorkingTimeLK
        End Get
        Set(value As List(Of LKNonWorkingTimeViewModel))
            ' The setter always writes the local field, even though the getter reads the
            ' collection's list when there is one. A real change notifies NonWorkingTime so the
            ' bound selector re-resolves its current key.
            If ChangePropertyValue(m_NonWorkingTimeLK, value, "") Then
                RaisePropertyChanged("NonWorkingTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Choices offered for NonWorkingTime. A non-null result from GetAvailableLK takes priority.
    ''' Otherwise the lookup list is passed through FilterLookup for this column, and with neither,
    ''' Nothing is returned.
    ''' </summary>
    Public ReadOnly Property AvailableNonWorkingTimeLK As List(Of LKNonWorkingTimeViewModel)
        Get
            Dim AvailableModels As IEnumerable(Of LKNonWorkingTimeViewModel) = GetAvailableLK(Of LKNonWorkingTimeViewModel)()
            If AvailableModels IsNot Nothing Then
                Return AvailableModels.ToList()
            Else
                If NonWorkingTimeLK IsNot Nothing Then
                    Return FilterLookup(Of LKNonWorkingTimeViewModel)("NonWorkingTime", NonWorkingTimeLK)
                End If
            End If
            Return Nothing
        End Get
    End Property


#Region "Lookup Dependent Properties"
''' <summary>
''' Lookup-dependent properties read columns of the entry that NonWorkingTime selects, through
''' NonWorkingTime_NonWorkingTimeLK. The null-conditional yields Nothing when no entry is selected.
''' </summary>
<VSEditor("tblNonWorkingTime", "ContactID")>         Public ReadOnly Property NonWorkingTime_ContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return NonWorkingTime_NonWorkingTimeLK?.ContactID
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ContactID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_ContactID", labelDsc) Then
                ' The language key is the bare column name, so this label shares its translation
                ' with any other column of the same name.
                labelDsc =  XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            ' ContactID is nullable, so in AddMode the field stays hidden until a
                            ' selected entry carries a contact.
                            Return If(Me.NonWorkingTime_ContactID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
''' <summary>
''' ServiceType is a nullable key and follows the same AddMode rule: hidden while Nothing.
''' </summary>
<VSEditor("tblNonWorkingTime", "ServiceType")>         Public ReadOnly Property NonWorkingTime_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return NonWorkingTime_NonWorkingTimeLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ServiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_ServiceType", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            Return If(Me.NonWorkingTime_ServiceType Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
''' <summary>
''' AcademicYear has no AddMode rule; it is shown in every mode unless user code hides it.
''' </summary>
<VSEditor("tblNonWorkingTime", "AcademicYear")>         Public ReadOnly Property NonWorkingTime_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return NonWorkingTime_NonWorkingTimeLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_AcademicYear", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
<VSEditor("tblNonWorkingTime", "FromDate")>         Public ReadOnly Property NonWorkingTime_FromDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            Return NonWorkingTime_NonWorkingTimeLK?.FromDate
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_FromDate_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not UserGetFormattedValue("NonWorkingTime_FromDate", tmpValue) Then
                ' Same user-code-then-culture formatting as RequestDate. A non-nullable Date has
                ' no empty case, so this always formats a value.
                tmpValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.NonWorkingTime_FromDate)
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_FromDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_FromDate", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            ' In AddMode the date is hidden while it equals Date's default value.
                            Return If(Me.NonWorkingTime_FromDate = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
<VSEditor("tblNonWorkingTime", "ToDate")>         Public ReadOnly Property NonWorkingTime_ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            Return NonWorkingTime_NonWorkingTimeLK?.ToDate
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ToDate_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not UserGetFormattedValue("NonWorkingTime_ToDate", tmpValue) Then
                tmpValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.NonWorkingTime_ToDate)
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ToDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_ToDate", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            ' Same rule as FromDate: in AddMode the date is hidden while it equals
                            ' Date's default value.
                            Return If(Me.NonWorkingTime_ToDate = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
<VSEditor("tblNonWorkingTime", "LeaveType")>         Public ReadOnly Property NonWorkingTime_LeaveType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return NonWorkingTime_NonWorkingTimeLK?.LeaveType
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_LeaveType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_LeaveType", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("LeaveType", "Leave Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_LeaveType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_LeaveType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            ' LeaveType is nullable, so in AddMode it is hidden until the selected
                            ' entry has one.
                            Return If(Me.NonWorkingTime_LeaveType Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
<VSEditor("tblNonWorkingTime", "Description", MaxLength:=1000)>         Public ReadOnly Property NonWorkingTime_Description As String
        Get
            ' Design mode returns a readable placeholder so the layout can show text.
            If Bootstrapper.IsDesignMode Then Return "(Description Value)"

            Return NonWorkingTime_NonWorkingTimeLK?.Description
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Description_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_Description", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormMode.AddMode
                            ' In VB a Nothing string compares equal to "", so both a missing entry
                            ' and an empty description hide the field in AddMode.
                            Return If(Me.NonWorkingTime_Description = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
<VSEditor("tblNonWorkingTime", "Approved")>         Public ReadOnly Property NonWorkingTime_Approved As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return NonWorkingTime_NonWorkingTimeLK?.Approved
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Approved_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_Approved", labelDsc) Then
                ' Uses the same Approved language key as the request's own Approved label.
                labelDsc =  XperiosLanguage.GetLanguageString("Approved", "Approved")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Approved_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_Approved")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime_Archive", labelDsc) Then
                labelDsc =  XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility follows the same user-code-then-ViewMode order, and no mode hides it by
    ''' default.
    ''' </summary>
    Public ReadOnly Property NonWorkingTime_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region


#Region "Item Accessors"

    ''' <summary>
    ''' Loads the item only when needed. With a model already present it returns a new reply without
    ''' calling the server; otherwise it fetches by LeaveRequest, which then comes from the lookup
    ''' row's ID column.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync(0)
    End Function

    ''' <summary>
    ''' Fetches by this item's own key, delegating to the ID overload.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(LeaveRequest, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored first, so UpdateRequiredAsync and the later load steps see which
        ' dependants were requested.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new reply is returned and the current model is kept.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If
        ' Attached items rely on their collection for lookups; only a standalone item loads its
        ' own.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        ' A new proxy is created for each fetch.
        Dim RV As ServerModelReplyContext(Of LeaveRequestModel) = Await New LeaveRequestProxy(UseMaster, False).GetLeaveRequestModelAsync(ID)
        If RV.Success Then
            ' A successful call with no model means the key was not found, so the reply is turned
            ' into a failure with an explicit not-found error.
            If RV.Model Is Nothing Then
                RV.ResultInformation = ""
                RV.Success = False
                RV.ErrorContext = New ErrorContext($"LeaveRequest with ID {ID} not found", "", "")
                Return RV.ToServerReplyContext
            End If
            ' The whole model is replaced through ItemModel, so none of the per-column setter
            ' bookkeeping runs.
            ItemModel = RV.Model

            ' Linked tables and the AfterGetItemAsync hook run only once the model is in place.
            ' Their replies do not change the value this method returns, which reflects only the
            ' fetch.
            Dim res As ServerReplyContext = Await LoadLinkedTablesAsync()
            Dim ares As ServerReplyContext = Await AfterGetItemAsync()
            ' Cleared last, so property writes made by the steps above do not leave a freshly
            ' loaded item flagged as modified.
            Modified = False
        End If
        Return RV.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a new reply without contacting the server.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Returns a new reply without contacting the server; no linked tables are loaded for this
    ''' type.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each stage of the save runs only if the previous reply succeeded. The first failing reply is
    ''' returned as is, and Modified stays set, so the item still counts as unsaved.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim res As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If res.Success Then
            Dim DP As New LeaveRequestProxy(UseMaster, False)
            res = Await DP.UpdateLeaveRequestModelAsync(ItemModel)

            If res.Success Then
                res = Await AfterUpdateUserCodeAsync()
                If res.Success Then
                    Modified = False
                    ' The proxy that performed the update is reused for the sync push.
                    Await UpdateLKDataAsync(DP)
                End If
            End If
        End If
        Return res
    End Function


    ''' <summary>
    ''' Requires ItemModel to be set. Added or modified items are pushed as a new LeaveRequestModel
    ''' built from the current property values, and deleted items are removed by key. In any other
    ''' state nothing is sent, and the sync replies are never inspected.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LeaveRequestProxy As LeaveRequestProxy) As Task
        If ItemModel.WasAddedOrModified Then

            ' Built from the view-model properties rather than passing ItemModel itself, so the
            ' sync call receives a separate object.
            Dim LKItem As LeaveRequestModel = New LeaveRequestModel With {.LeaveRequest = LeaveRequest, .NonWorkingTime = NonWorkingTime, .RequestDate = RequestDate, .Approved = Approved, .ResponseDate = ResponseDate, .ResponseBy = ResponseBy}
            Dim res As ServerReplyContext = Await LeaveRequestProxy.UpdateLeaveRequestToSyncAsync(True, LKItem)

        Else
            If ItemModel.WasDeleted Then
                Dim res As ServerReplyContext = Await LeaveRequestProxy.DeleteLeaveRequestToSyncAsync(True, LeaveRequest)
            End If
        End If
    End Function

    ''' <summary>
    ''' LookupsLoaded is set before the await, so a second call that arrives while loading skips the
    ''' fetch instead of loading twice.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True

            ' Because of ConfigureAwait(False), the rest of the method, including the
            ' notifications below, may resume off the calling context.
            Dim RV = Await New NonWorkingTimeProxy(UseMaster, False).NonWorkingTimeLookupAsync("").ConfigureAwait(False)
            Dim lItems As New List(Of LKNonWorkingTimeViewModel)
            If RV.Success Then
                ' Each returned model is wrapped in an LKNonWorkingTimeViewModel before the list
                ' is assigned.
                For Each LKModel As LKNonWorkingTimeModel In RV.ModelList
                    lItems.Add(New LKNonWorkingTimeViewModel() With {.LKNonWorkingTimeModel = LKModel})
                Next
                NonWorkingTimeLK = lItems
            Else
                ' A failed fetch still assigns an empty list instead of leaving the property
                ' Nothing.
                NonWorkingTimeLK = New List(Of LKNonWorkingTimeViewModel)
            End If

            ' Bindings that depend on the lookup list are told to re-read once it is in place.
            RaisePropertyChanged("AvailableNonWorkingTimeLK")
            RaisePropertyChanged("NonWorkingTime_DisplayName")
        End If
        ' Runs on every call, including calls that skipped the fetch. The method always returns
        ' True, which GetItemAsync stores in LookupsLoaded.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

End Class
