' Adds to EventViewModel the approver and VAT-code display fields, the event's child collections,
' and the overrides the base view model runs for initialisation, view-mode changes, property
' edits, fetches, lookups and toolbar state. Each displayed field has up to three getters: a value
' read from a lookup record, a _Label that prefers a user-defined label over a language string,
' and a _Visible that asks UserCodeCheckVisibility and, on Notspecified, applies a view-mode rule.
' InitialiseViewModel creates the child collections before the base initialisation runs.
' PropertyModified then keeps dependent visibility flags, date bounds, image description and
' ledger code in step as fields are edited. The filter tools read SelectedTabIndex and the pupil
' activity collection's filter state.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.BindingViewModels
Imports Tortenix.Xperios.Core.UtilityMethods
Imports Tortenix.Xperios.Core.UtilityService
Imports Tortenix.Xperios.Core.ViewModels
Imports Tortenix.Xperios.Core.Windows
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.TortenixCoreEnums
Imports Tortenix.Xperios.Models.XperiosEnums
Imports System.ComponentModel

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' The field name has no case in this class's UserCodeCheckVisibility, so it gets Notspecified.
    ''' The view-mode rule then decides: in ViewMode the field shows only when an approver ID is
    ''' set, and in every other mode it is always shown.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApprovedBy_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    If CurrentViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return If(ApprovedBy_ZendevioContactID Is Nothing, False, True)
                    Else
                        Return True
                    End If
                ' Hide and Show settle the answer outright; any result other than the three listed
                ' counts as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Block All Communication
    <VSEditor(
        "tblContact",
        "BlockAllCommunication"
    )>
    Public ReadOnly Property ApprovedBy_BlockAllCommunication As Boolean
        Get
            ' In the designer there is no record to read, so a fixed False is returned before the
            ' lookup is touched.
            If Bootstrapper.IsDesignMode Then Return False
            Dim user = ApprovedBy_UserLK
            ' When no approver user is found, the flag reads as False rather than failing.
            If user Is Nothing Then Return False
            Return user.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, whatever it left in RetVal is the label. Otherwise the
    ''' language string keyed BlockAllCommunication is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_BlockAllCommunication_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc(NameOf(ApprovedBy_BlockAllCommunication), RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' When not overridden, this flag is shown in every view mode. The approver ID field above is
    ''' different, because it hides in ViewMode when empty.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApprovedBy_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed by the literal "ApprovedBy_Archive" rather than NameOf. If the key is renamed, it must
    ''' be changed by hand here and in ApprovedBy_Archive_Visible.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Archive_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("ApprovedBy_Archive", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Uses the same literal key as the label above; when not overridden, it is visible in every
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApprovedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the event's VAT code, taken from the VATCode lookup record. The designer
    ''' shows placeholder text. When no record is found, the getter ends without a Return, so the
    ''' result is Nothing.
    ''' </summary>
    <VSEditor(
    "tblVATCode",
    "VATCodeDsc",
    MaxLength:=30
)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"
            Dim RecordObject = VATCode_VATCodeLK
            If RecordObject IsNot Nothing Then Return RecordObject.VATCodeDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback language key is VATCodeDsc, with "VATCode" as its default text.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc(NameOf(VATCode_VATCodeDsc), RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode, VB string equality treats Nothing as equal to "". Both a missing VAT record and
    ''' a blank description therefore hide the field: Nothing = "" is True, so False is returned.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode_VATCodeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    If CurrentViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return If(VATCode_VATCodeDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The rate comes from the same VATCode lookup record, and the designer preview shows 1. With
    ''' no record, the getter falls through and returns the Decimal default 0.
    ''' </summary>
    <VSEditor(
    "tblVATCode",
    "VATRate"
)>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim RecordObject = VATCode_VATCodeLK
            If RecordObject IsNot Nothing Then Return RecordObject.VATRate
        End Get
    End Property

    ''' <summary>
    ''' A user formatter may supply the text. Otherwise String.Format with "{0}" gives the current
    ''' culture's default Decimal text, e.g. 17.5 becomes "17.5", or "17,5" under a comma-decimal
    ''' culture.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue(NameOf(VATCode_VATRate), RetVal) Then RetVal = String.Format("{0}", VATCode_VATRate)
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc(NameOf(VATCode_VATRate), RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode a rate of 0 hides the field. This covers both a missing VAT record, which yields
    ''' 0 from the getter, and a record whose rate is actually 0.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    If CurrentViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return If(VATCode_VATRate = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reference text of the VAT code, read and defaulted the same way as VATCode_VATCodeDsc; it is
    ''' Nothing when no record is found.
    ''' </summary>
    <VSEditor(
    "tblVATCode",
    "VATCodeRef",
    MaxLength:=30
)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
            Dim RecordObject = VATCode_VATCodeLK
            If RecordObject IsNot Nothing Then Return RecordObject.VATCodeRef
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc(NameOf(VATCode_VATCodeRef), RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the description: in ViewMode a Nothing or blank reference hides the field,
    ''' because Nothing compares equal to "".
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode_VATCodeRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    If CurrentViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return If(VATCode_VATCodeRef = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Literal key "VATCode_Archive", shared by hand with VATCode_Archive_Visible below.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Not tied to any value, so when not overridden it is shown in every mode.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#Region "Properties"
#Region "Flags"
    ''' <summary>
    ''' The backing field is written only through ChangePropertyValue. The property change is raised
    ''' only when that call returns True.
    ''' </summary>
    Public Property PupilActivityLoaded() As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_PupilActivityLoaded, value) Then
                RaisePropertyChanged(NameOf(PupilActivityLoaded))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The earliest allowed start is the academic year's start. With no academic year record, the
    ''' ?. operator yields Nothing, so no lower bound is supplied.
    ''' </summary>
    Public ReadOnly Property StartMinDate As Date?
        Get
            Return AcademicYear_AcademicYearLK?.YearStart
        End Get
    End Property

    ''' <summary>
    ''' The latest allowed start is the academic year's end, and it is Nothing when no academic year
    ''' record is found.
    ''' </summary>
    Public ReadOnly Property StartMaxDate As Date?
        Get
            Return AcademicYear_AcademicYearLK?.YearEnd
        End Get
    End Property

    ''' <summary>
    ''' The finish date's lower bound follows StartDate. PropertyModified re-announces it whenever
    ''' StartDate or EndDate changes.
    ''' </summary>
    Public ReadOnly Property FinishMinDate As Date
        Get
            Return StartDate
        End Get
    End Property

#End Region

#Region "View Models"

    Public Property DatabaseExtractViewModel As DatabaseExtractViewModel
        Get
            Return m_DatabaseExtractViewModel
        End Get
        Set(ByVal value As DatabaseExtractViewModel)
            If ChangePropertyValue(m_DatabaseExtractViewModel, value) Then
                RaisePropertyChanged(NameOf(DatabaseExtractViewModel))
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The booking link starts with the web portal base address for the live or test environment
    ''' and the current customer's prefix. It continues with the registration booking path and the
    ''' customer number, then passes EventCode as the c query value.
    ''' </summary>
    Public ReadOnly Property LinkURL As String
        Get
            Select Case ServiceType_BookingType
                Case 1
                    Return $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Registration/Booking/{XperiosViewModel.CurrentCustomerModel.CustomerNo}?c={EventCode}&v=2"
                Case 2
                    Return $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Registration/Booking/{XperiosViewModel.CurrentCustomerModel.CustomerNo}?c={EventCode}&v=2"
                Case Else
                    Return $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Registration/Booking/{XperiosViewModel.CurrentCustomerModel.CustomerNo}?c={EventCode}&v=2"
            End Select
        End Get
    End Property


    ''' <summary>
    ''' No field of its own: the property reads and writes the pupil activity collection's FilterOn.
    ''' With no collection, the getter gives False and the setter does nothing. A real change also
    ''' asks the toolbar to refresh once, so the state read by ShowFilterOnTool and
    ''' ShowFilterOffTool can be picked up.
    ''' </summary>
    Public Property FilterOn As Boolean
        Get
            Return PupilActivityViewModelCollection IsNot Nothing AndAlso PupilActivityViewModelCollection.FilterOn
        End Get
        Set(value As Boolean)
            If PupilActivityViewModelCollection IsNot Nothing Then
                If ChangePropertyValue(PupilActivityViewModelCollection.FilterOn, value) Then
                    RaisePropertyChanged(NameOf(FilterOn))
                    ToolbarCoordinator.RefreshToolbarOnce()
                End If
            End If
        End Set
    End Property

    Public Property AttendeesStatisticsViewModel As AttendeesStatisticsViewModel
        Get
            Return m_AttendeesStatisticsViewModel
        End Get
        Set(ByVal value As AttendeesStatisticsViewModel)
            If ChangePropertyValue(m_AttendeesStatisticsViewModel, value) Then
                RaisePropertyChanged(NameOf(AttendeesStatisticsViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tab captions come from the language table with an English default. Some keys are the
    ''' property name via NameOf; others are literals such as "Instructions" and "Evidence_Label".
    ''' </summary>
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(TabDetail_Label), "Detail")
        End Get
    End Property

    Public ReadOnly Property TabDelegates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(TabDelegates_Label), "Delegates")
        End Get
    End Property

    Public ReadOnly Property TabInstructions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
        End Get
    End Property

    Public ReadOnly Property TabEvidence_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Evidence_Label", "Evidence")
        End Get
    End Property

    Public ReadOnly Property TabCatalogue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(TabCatalogue_Label), "Catalogue")
        End Get
    End Property

    Public ReadOnly Property TabStatistics_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(TabStatistics_Label), "Statistics")
        End Get
    End Property

    Public ReadOnly Property TabExtras_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(TabExtras_Label), "Extras")
        End Get
    End Property

    ''' <summary>
    ''' Returns a fixed "Detail" without going through the language table, unlike TabDetail_Label.
    ''' </summary>
    Public ReadOnly Property TabData_Label As String
        Get
            Return "Detail"
        End Get
    End Property

    Public ReadOnly Property TabActivity_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(TabActivity_Label), "Activity")
        End Get
    End Property

    ''' <summary>
    ''' These collection properties implement IActivityServiceViewModel. Activity code therefore
    ''' reaches this event's ledger, diary, contact activity, plan, pupil activity and resource
    ''' lists through the interface.
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(ContactLedgerViewModelCollection))
            End If
        End Set
    End Property

    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(ByVal value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(DiaryViewModelCollection))
            End If
        End Set
    End Property

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(ByVal value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(ContactActivityViewModelCollection))
            End If
        End Set
    End Property

    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(ActivityPlanViewModelCollection))
            End If
        End Set
    End Property

    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(ByVal value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(PupilActivityViewModelCollection))
            End If
        End Set
    End Property


    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(ResourceAssignmentViewModelCollection))
            End If
        End Set
    End Property

#End Region

#Region "Additional UI Related Property Definitions"

#Region "Calculate Flags"

    'Used in VM to determine when to show ActivityFilter
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            ' True for SelectedTabIndex 2 with ActivitySelectedTabIndex 0. The diary check below
            ' differs only in needing sub-tab index 1, so the two are never True together.
            Return SelectedTabIndex = 2 AndAlso ActivitySelectedTabIndex = 0
        End Get
    End Property

    'Used in VM to determine when to show ActivityFilter
    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return SelectedTabIndex = 2 AndAlso ActivitySelectedTabIndex = 1
        End Get
    End Property

    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            ' True only when the pupil activity collection has a current list item and that item
            ' reports OnFinanceTab; with no current item, the answer is False.
            Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            ' Events never report a payment schedule view.
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Hands this event's own LeaveReasonLK list to pupil activity children through
    ''' IPupilActivityParentViewModel; ActivityServiceTypeLK does the same with ServiceTypeLK.
    ''' </summary>
    Public ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel) Implements IPupilActivityParentViewModel.ActivityLeaveReasonLK
        Get
            Return LeaveReasonLK
        End Get
    End Property

    Public ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IPupilActivityParentViewModel.ActivityServiceTypeLK
        Get
            Return ServiceTypeLK
        End Get
    End Property

#End Region


#Region "base overrides"


    ''' <summary>
    ''' Each child collection gets Me twice plus a flag, which is True only for the pupil activity
    ''' and extras collections. All children are assigned before MyBase.InitialiseViewModel runs, so
    ''' they exist once base initialisation starts.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()

        ' The event's delegate grid hides activity description and type, and shows finance, pupil
        ' details, pupil and debtor.
        PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, True) With {
            .ShowActivityDscInGrid = False,
            .ShowActivityTypeInGrid = False,
            .ShowFinanceInGrid = True,
            .ShowPupilDetailsInGrid = True,
            .ShowPupil = True,
            .ShowDebtor = True
        }

        EventExtraViewModelCollection = New EventExtraViewModelCollection(Me, Me, True)

        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)


        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)

        ' The statistics model is given the same PupilActivityViewModelCollection instance, so it
        ' must be created after that collection. Capacity and Threshold are read at this point,
        ' and this method does not pass on later edits to them.
        AttendeesStatisticsViewModel = New AttendeesStatisticsViewModel With {
            .PupilActivityViewModelCollection = PupilActivityViewModelCollection,
            .EventCapacity = Capacity,
            .EventThreshold = Threshold
        }

        ' Selection changes in the diary are set not to refresh the toolbar.
        DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False) With {
            .RefreshToolBarOnSelectionChanged = False
        }

        ' The plan collection is tagged with this event's display name, EventID and the Event
        ' owner type, as they stand during initialisation.
        ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Me, Me, False) With {
            .ScheduleOwnerName = DisplayName,
            .ScheduleOwnerID = EventID,
            .ScheduleOwnerType = ScheduleOwnerTypeEnum.[Event]
        }

        MyBase.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Passes the new mode down to the pupil activity collection, when one exists, before the base
    ''' handling runs.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If Not PupilActivityViewModelCollection Is Nothing Then PupilActivityViewModelCollection.ViewMode = ViewMode
        MyBase.ViewModeChanged()
    End Sub


    ''' <summary>
    ''' On entering EditMode with a non-empty EventDsc, the image description becomes "EventDsc.
    ''' FullDsc"; e.g. "Open Day" and "Campus tour" give "Open Day. Campus tour". PropertyModified
    ''' repeats this when either text changes.
    ''' </summary>
    Public Overrides Sub AfterViewModeChanged()
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso EventDsc <> "" Then
            SetImageDescription(EventDsc & ". " & FullDsc)
        End If
    End Sub

    ''' <summary>
    ''' The Delegates and Statistics tabs show only in ViewMode, so they disappear while editing;
    ''' any other tab name, Extras included, is visible. param is converted to String, so callers
    ''' pass the tab name as text.
    ''' </summary>
    Public Overrides Function GetTabVisible(ByVal param As Object) As Boolean
        Select Case CType(param, String)
            Case "Delegates", "Statistics"
                Return (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode)
            Case "Extras"
                Return True
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Base handling runs first. Each edited property then announces the derived properties it
    ''' affects, so that bound visibility and bounds are read again.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case NameOf(EventDsc), NameOf(FullDsc)
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso EventDsc <> "" Then
                    SetImageDescription(EventDsc & ". " & FullDsc)
                End If
            ' Deposit visibility depends on ApplicantsRequireApproval through
            ' UserCodeCheckVisibility, so it is re-announced here. EventStatus, EvidenceRequired,
            ' RequestExperience and RequestReason below follow the same pairing.
            Case NameOf(ApplicantsRequireApproval)
                RaisePropertyChanged(NameOf(Deposit_Visible))
            Case NameOf(EventStatus)
                RaisePropertyChanged(NameOf(ActivityCancelReason_Visible))
            Case NameOf(EvidenceRequired)
                RaisePropertyChanged(NameOf(EvidenceDsc_Visible))
            Case NameOf(RequestExperience)
                RaisePropertyChanged(NameOf(ExperienceQuestion_Visible))
            Case NameOf(RequestReason)
                RaisePropertyChanged(NameOf(ReasonQuestion_Visible))
            ' ActivitySection_IsChecked drives both ActivityLevel's Show/Hide and TabVisible.
            Case NameOf(ActivitySection_IsChecked)
                RaisePropertyChanged(NameOf(TabVisible))
                RaisePropertyChanged(NameOf(ActivityLevel_Visible))

            Case NameOf(AcademicYear)
                'Management of start and end date when academic year is changed.
                If AcademicYear_AcademicYearLK IsNot Nothing Then
                    ' Overwrites any dates already entered with the new year's start and end,
                    ' placing them at the edges of the StartMinDate/StartMaxDate range. Nothing
                    ' changes when the year record is not found.
                    StartDate = AcademicYear_AcademicYearLK.YearStart
                    EndDate = AcademicYear_AcademicYearLK.YearEnd
                End If
            ' The date-picker bounds are re-announced whenever either date changes, and
            ' FinishMinDate moves with StartDate.
            Case NameOf(StartDate), NameOf(EndDate)
                RaisePropertyChanged(NameOf(StartMinDate))
                RaisePropertyChanged(NameOf(StartMaxDate))
                RaisePropertyChanged(NameOf(FinishMinDate))
            ' Any ledger code typed by hand is replaced each time the service type changes.
            Case NameOf(ServiceType)
                'When the service type is changed, the ledger code should also be updated.
                LedgerCode = ServiceType_LedgerCode
        End Select
    End Sub

    ''' <summary>
    ''' IncludeDependantsMask is set after the base call, so the base preparation cannot leave a
    ''' different value in place for the fetch.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
        'Important: Ensure that dependants are included in the getItem, as the default is to exclude them until signalled
        IncludeDependantsMask = 1

    End Sub

    ''' <summary>
    ''' Per-field rules read by the _Visible getters. Show or Hide settles visibility outright,
    ''' while Notspecified lets the getter's view-mode rule decide. Deposit and ActivityCancelReason
    ''' never force Show: e.g. EventStatus "C" yields Notspecified and the default rule applies,
    ''' while any other status yields Hide. Names not listed here all get Notspecified.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName

            Case "ActivityLevel"
                Return If(ActivitySection_IsChecked, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Deposit"
                Return If(ApplicantsRequireApproval, TortenixCoreEnums.CheckVisibilityEnum.Notspecified, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "ActivityCancelReason"
                Return If(EventStatus = "C", TortenixCoreEnums.CheckVisibilityEnum.Notspecified, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "EvidenceDsc"
                ' EvidenceRequired is read as Boolean? with GetValueOrDefault, so Nothing counts
                ' as False and hides the evidence description.
                Return If(CType(EvidenceRequired, Boolean?).GetValueOrDefault(), TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "LeadDelegateCost"
                ' Lead delegate cost is shown only when the service type's BookingType is 1, and
                ' hidden otherwise, whatever the view mode.
                Return If(ServiceType_BookingType = 1, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "ExperienceQuestion"
                Return If(RequestExperience, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "ReasonQuestion"
                Return If(RequestReason, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function

    ''' <summary>
    ''' Supplies the selectable lookup entries. Service types must be unarchived; venue rooms must
    ''' be unarchived with VenueID equal to CentreID. Any other list type, or a lookup that is
    ''' Nothing, gives Nothing. The CType succeeds because ListType has first been checked to be
    ''' that exact view model type.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
        If GetType(ListType) Is GetType(LKServiceTypeViewModel) AndAlso ServiceTypeLK IsNot Nothing Then
            Return CType(Me.ServiceTypeLK.Where(Function(x) x.Archive = False), IEnumerable(Of ListType))
        ElseIf GetType(ListType) Is GetType(LKVenueRoomViewModel) AndAlso VenueRoomLK IsNot Nothing Then
            ' Rooms are limited to unarchived rooms of the event's current venue (its centre).
            Return CType(Me.VenueRoomLK.Where(Function(x) x.Archive = False AndAlso x.VenueID = CentreID), IEnumerable(Of ListType))
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' The filter tools appear only on tab index 1 with a pupil activity collection. The On and Off
    ''' tools are exclusive on FilterOn, and the select-checkbox tool needs only the same tab and
    ''' collection.
    ''' </summary>
    Public Overrides Function ShowFilterOnTool() As Boolean
        Return (Not FilterOn AndAlso SelectedTabIndex = 1 AndAlso PupilActivityViewModelCollection IsNot Nothing)
    End Function

    Public Overrides Function ShowFilterOffTool() As Boolean
        Return (FilterOn AndAlso SelectedTabIndex = 1 AndAlso PupilActivityViewModelCollection IsNot Nothing)
    End Function

    Public Overrides Function ShowSelectCheckBoxTool() As Boolean
        Return (SelectedTabIndex = 1 AndAlso PupilActivityViewModelCollection IsNot Nothing)
    End Function

    ''' <summary>
    ''' Routes through FilterOn, so the change notification and toolbar refresh happen just as for a
    ''' direct set.
    ''' </summary>
    Public Overrides Sub SetFilter(Value As Boolean)
        FilterOn = Value
    End Sub


    ''' <summary>
    ''' Narrows lookup lists by name. TortenixForm entries must be unarchived with TortenixFormType
    ''' 2, and ServiceType entries unarchived with ServiceTypeCategory 2. Each item is cast to the
    ''' matching interface, so the list must hold such items. Other names go to the base filter.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As System.Collections.Generic.List(Of T)) As System.Collections.Generic.List(Of T)
        Select Case LKName
            Case "TortenixForm"
                'Criteria applied to TortenixFormType when searching for TortenixForm
                Return CType(LKList.Where(Function(x) CType(x, ILKTortenixFormViewModel).Archive = False AndAlso CType(x, ILKTortenixFormViewModel).TortenixFormType = 2).ToList, List(Of T))
            Case "ServiceType"
                'Criteria applied to ServiceTypeCategory when searching for ServiceType
                Return CType(LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 2).ToList, List(Of T))

            Case Else
                Return MyBase.FilterLookup(Of T)(LKName, LKList)
        End Select
    End Function

#End Region


End Class
