' Part of the event record card view model. It supplies the event's title, abbreviation and form
' size, the foreign-key lookup lists a form binds to, and read-only values taken from the event's
' selected centre. Title, abbreviation, labels, visibility and form size first ask for
' user-defined settings through the base class. They fall back to built-in values only when those
' are blank or not positive. The lookup lists must be assigned before SetLookupValues or any
' CentreID_* property is used, since both read them. Every CentreID_* value resolves through
' CentreID_CentreLK, which caches the matched centre. Option Strict Off permits late binding and
' implicit narrowing conversions in this file.
Option Strict Off
Imports System.Collections.ObjectModel
Imports System.Linq
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.TortenixEnums
Imports Ensemble.Models
Imports Ensemble.Core.ViewModels
Imports Tortenix.Models

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region "Public Properties"
    ''' <summary>
    ''' Returns the user-defined tooltip for ImageExists. An empty or Nothing result from
    ''' UserDefinedToolTip is replaced by the fixed prompt text, because VB's "=" treats Nothing as
    ''' equal to "".
    ''' </summary>
    Public ReadOnly Property ImageExists_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ImageExists")
            If strToolTip = "" Then strToolTip = "Enter ImageExists"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a fixed two-letter value, so the designer never reaches model or lookup
    ''' data. Otherwise a non-empty user abbreviation wins. Next comes the linked lookup view
    ''' model's AbbrvDsc. Without a linked lookup, the abbreviation is built from DisplayName by
    ''' CoreFunctions.GetAbbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim strAbbrvDsc As String = GetAbbrv()
                If strAbbrvDsc = "" Then
                    If LKViewModel Is Nothing Then
                        ' With LKViewModel Nothing, DisplayName also skips the lookup, so the
                        ' abbreviation is derived from the user display name, EventDsc or the
                        ' new-record text, in that order.
                        strAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        strAbbrvDsc = LKViewModel.AbbrvDsc
                    End If
                End If
                Return strAbbrvDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Resolution order: the user-defined name from GetDisplayName, then the linked lookup's
    ''' DisplayName, then EventDsc. Example: no user name, no lookup, EventDsc Nothing and a newly
    ''' added model gives "Adding New Record"; the same case for an existing record gives "".
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    ' The IIf turns a Nothing EventDsc into "", so the property returns an empty
                    ' string rather than Nothing when no description exists.
                    strDisplayName = CoreFunctions.IIf(Of String)(EventDsc Is Nothing, "", EventDsc)
                    ' ItemModel is tested for Nothing before IsAdded is called, so a view model
                    ' with no bound model keeps the empty title instead of failing.
                    If strDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then strDisplayName = "Adding New Record"
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If

            Return strDisplayName
        End Get
    End Property

    ''' <summary>
    ''' A user-stored width above zero overrides the default of 800. Zero or a negative value falls
    ''' back to the default.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth: a positive user-stored height is used, otherwise 1490.
    ''' </summary>
    Public ReadOnly Property FormHeight() As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 1490
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKEventViewModel)
    ''' <summary>
    ''' Exposes the base LKViewModel as an LKEventViewModel for bindings. It is Nothing whenever no
    ''' linked lookup is set, the same case DisplayName and AbbrvDsc test for.
    ''' </summary>
    Public ReadOnly Property LKEventViewModel() As LKEventViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no explicit view model is passed, ParentViewModel defaults to the record card parent,
    ''' so the card reports to its enclosing card unless the caller overrides it.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub

    ''' <summary>
    ''' Preselects, for an event being added, the first entry of each required lookup: centre,
    ''' service type, ledger code and VAT code. Each empty list shows its own error and clears the
    ''' result flag, but checking continues, so every missing list is reported in one pass. Example:
    ''' empty CentreLK and VATCodeLK give two messages, ServiceType and LedgerCode are still set,
    ''' and the function returns False.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim blnLookupValuesOK As Boolean = True
        ' First follows the list's own order, and archived entries are not skipped here, unlike
        ' the Available* lists.
        If CentreLK.Count > 0 Then
            CentreID = CentreLK.First.ID
        Else
            ' On this path CentreID is not assigned, so it keeps whatever value it already had.
            BaseViewModel.DisplayErrorMessage("Add New Event", "Cannot create Event As no entries In tblCentre list")
            blnLookupValuesOK = False
        End If
        If ServiceTypeLK.Count > 0 Then
            ServiceType = ServiceTypeLK.First.ID
        Else
            BaseViewModel.DisplayErrorMessage("Add New Event", "Cannot create Event As no entries In tblServiceType list")
            blnLookupValuesOK = False
        End If
        If LedgerCodeLK.Count > 0 Then
            LedgerCode = LedgerCodeLK.First.ID
        Else
            BaseViewModel.DisplayErrorMessage("Add New Event", "Cannot create Event As no entries In tblLedgerCode list")
            blnLookupValuesOK = False
        End If
        If VATCodeLK.Count > 0 Then
            VATCode = VATCodeLK.First.ID
        Else
            BaseViewModel.DisplayErrorMessage("Add New Event", "Cannot create Event As no entries In tblVATCode list")
            blnLookupValuesOK = False
        End If

        Return blnLookupValuesOK

    End Function


    Protected Overrides Sub ClearDependencyLists()

    End Sub

    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' Maps the generic record ID handed to the base class onto EventID, this record's key field.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        EventID = ID
    End Sub

    Private StatsCalculated As Boolean = False

#Region "Field Lists associated with Foreign Key Relationships"
    ''' <summary>
    ''' Each lookup list below is paired with an Available* property. That property returns a
    ''' freshly built list of the entries whose Archive flag is False. It returns Nothing while the
    ''' source list is unassigned, and an empty list when every entry is archived. Example: three
    ''' centres with one archived give a two-item AvailableCentreLK. Adding or removing items in the
    ''' returned list never changes the source list.
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)

    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            If CentreLK Is Nothing Then
                Return Nothing
            Else
                ' Filtering keeps archived centres out of the choices offered for selection, while
                ' CentreID_CentreLK still searches the full CentreLK.
                Return (From x In CentreLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)

    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            If ActivitySectionLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In ActivitySectionLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)

    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            If ActivityLevelLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In ActivityLevelLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In ServiceTypeLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If TortenixFormLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In TortenixFormLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If LedgerCodeLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In LedgerCodeLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property ActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)

    Public ReadOnly Property AvailableActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
        Get
            If ActivityCancelReasonLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In ActivityCancelReasonLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property UserLK As List(Of LKUserViewModel)

    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If UserLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In UserLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property VATCodeLK As List(Of LKVATCodeViewModel)

    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If VATCodeLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In VATCodeLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property TeacherLK As List(Of LKTeacherViewModel)

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In TeacherLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property VenueRoomLK As List(Of LKVenueRoomViewModel)

    Public ReadOnly Property AvailableVenueRoomLK As List(Of LKVenueRoomViewModel)
        Get
            If VenueRoomLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In VenueRoomLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)

    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If DiscountCodeLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In DiscountCodeLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)

    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK Is Nothing Then
                Return Nothing
            Else
                Return (From x In LeaveReasonLK Where Not x.Archive Select x).ToList()
            End If
        End Get
    End Property

#End Region


#Region "Dependency Properties Loaded from Entity Properties via Linked Tables"
    ''' <summary>
    ''' Binds the centre selection to the CentreLK entry whose ID equals CentreID, and writes a new
    ''' choice back into CentreID.
    ''' </summary>
    Public Property CentreID_CentreLK As LKCentreViewModel
        Get
            ' Until CentreLK is assigned, this returns Nothing whatever CentreID holds, and the
            ' cache is left as it was.
            If CentreLK Is Nothing Then Return Nothing

            ' Rescans CentreLK only when nothing is cached or the cached centre's ID no longer
            ' equals CentreID, so repeated reads by the many CentreID_* properties cost a
            ' single comparison. The scan uses the full list, not AvailableCentreLK, so an
            ' archived centre already stored on the event still resolves. If the scan finds no
            ' match, Nothing is returned.
            If m_CentreID_CentreLK Is Nothing OrElse m_CentreID_CentreLK.ID <> CentreID Then
                m_CentreID_CentreLK = Nothing
                For Each vm As LKCentreViewModel In CentreLK
                    If vm.ID = CentreID Then
                        m_CentreID_CentreLK = vm
                        Exit For
                    End If
                Next
            End If
            Return m_CentreID_CentreLK

        End Get
        Set(value As LKCentreViewModel)
            ' The cache is written first, so the chosen instance is kept even when its ID already
            ' equals CentreID. Assigning Nothing clears the cache but leaves CentreID and Modified
            ' untouched. The next read then rescans and finds the entry for the unchanged CentreID
            ' again.
            m_CentreID_CentreLK = value
            If m_CentreID_CentreLK IsNot Nothing AndAlso CentreID <> m_CentreID_CentreLK.ID Then
                CentreID = m_CentreID_CentreLK.ID
                ' Modified is set only when the centre actually changes, so re-selecting the
                ' current centre does not mark the record as modified.
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like each CentreID_* value below, this returns Nothing when no centre resolves. In design
    ''' mode it returns a fixed text before CentreLK is touched.
    ''' </summary>
    Public ReadOnly Property CentreID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Reading through CentreID_CentreLK rather than its backing field checks the cache
            ' against the current CentreID before any value is taken.
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CentreID_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_ContactName_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' If UserGetLabelDsc reports no user label, the caption comes from
            ' EnsembleViewModel.GetTextString, using the field key and the default text passed
            ' alongside it.
            If Not UserGetLabelDsc("CentreID_ContactName", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_ContactName_Visible() As Boolean
        Get
            ' Show and Hide from UserCodeCheckVisibility are absolute. HideWhenBlank hides the
            ' field only in View mode when its value is blank. Any other result hides it. Each
            ' CentreID_*_Visible property below follows this same pattern.
            Select Case UserCodeCheckVisibility("CentreID_ContactName")
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.HideWhenBlank
                    If ViewMode = ViewModeEnum.View Then
                        ' VB string comparison treats Nothing as equal to "", so both an
                        ' unresolved centre and an empty contact name hide the field here.
                        Return CentreID_ContactName <> ""
                    End If
                    ' Reached for HideWhenBlank in any ViewMode other than View, so the field
                    ' stays visible there even when empty.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property CentreID_Area As Guid?
        Get
            ' The design-mode Guid is returned before CentreID_CentreLK is read, keeping the
            ' designer away from lookup data.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.Area
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_Area_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CentreID_Area", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Area", "Area")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Area")
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.HideWhenBlank
                    If ViewMode = ViewModeEnum.View Then
                        ' A nullable Guid counts as blank only when it is Nothing, so any resolved
                        ' Area keeps the field visible in View mode.
                        Return CentreID_Area IsNot Nothing
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblCentre", "Manager")>
    Public ReadOnly Property CentreID_Manager As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.Manager
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_Manager_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CentreID_Manager", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Manager", "Manager")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_Manager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Manager")
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.HideWhenBlank
                    If ViewMode = ViewModeEnum.View Then
                        ' Manager uses the same Nothing-only blank test as Area.
                        Return CentreID_Manager IsNot Nothing
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblCentre", "FinancialCode", MaxLength:=50)>
    Public ReadOnly Property CentreID_FinancialCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FinancialCode Value)"
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.FinancialCode
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_FinancialCode_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CentreID_FinancialCode", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("FinancialCode", "Financial Code")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_FinancialCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_FinancialCode")
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.HideWhenBlank
                    If ViewMode = ViewModeEnum.View Then
                        ' FinancialCode counts as blank when it is Nothing or "", the same rule as
                        ' the other string fields.
                        Return CentreID_FinancialCode <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CentreID_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.Email
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_Email_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CentreID_Email", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Email", "Email")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Email")
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.HideWhenBlank
                    If ViewMode = ViewModeEnum.View Then
                        Return CentreID_Email <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CentreID_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.WorkEmail
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_WorkEmail_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CentreID_WorkEmail", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_WorkEmail")
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.HideWhenBlank
                    If ViewMode = ViewModeEnum.View Then
                        ' An empty work email and a centre that fails to resolve both give a blank
                        ' value, so either case hides the field in View mode.
                        Return CentreID_WorkEmail <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CentreID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_Mobile1_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CentreID_Mobile1", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Mobile1")
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.HideWhenBlank
                    If ViewMode = ViewModeEnum.View Then
                        Return CentreID_Mobile1 <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads AddressLine1 from the resolved centre. It returns Nothing when CentreID matches no
    ''' entry in CentreLK, or when CentreLK is unassigned.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Dim vm As LKCentreViewModel = CentreID_CentreLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.AddressLine1
            End If
        End Get
    End Property
#End Region

End Class
