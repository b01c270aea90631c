' Exposes one event-delegate record's fields to the UI (Experience display settings plus Reason,
' ChangeRequestDate, ChangeRequestInfo and Tags), each with label, visibility, tooltip and
' sometimes formatted companions. Getters read from ItemModel, fall back to the lookup view model
' when there is no item model, and return placeholder text in design mode. Setters write through
' ChangePropertyValue, then flag the item, the view model and (when attached) the parent
' collection as modified, and report the old value to PropertyModified. Lookup lists come from the
' parent collection when there is one, so sibling rows share them. EventID_EventLK resolves the
' row's event from those lists, caching the match until EventID changes.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.Models.Interfaces
Imports Zendevio.ViewModels
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

#Region "ItemModel Property"
#End Region
#Region "Attached Property"
#End Region
#Region "ParentCollection Property"
#End Region
#Region "EventID Property"
#End Region
#Region "LeaveReason Property"
#End Region
#Region "VATCode Property"
#End Region
#Region "InterestSource Property"
#End Region
#Region "Experience Property"

    ''' <summary>
    ''' Resolution order: a user-code rule of Hidden or Visible wins outright; Automatic hides the
    ''' field only in View mode when Experience is empty, and shows it in every other mode; any
    ''' other rule value hides it. Because VB treats Nothing = "" as True, a Nothing value also
    ''' counts as empty here.
    ''' </summary>
    Public ReadOnly Property Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Experience = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes precedence; an empty or Nothing result falls back to the fixed
    ''' prompt.
    ''' </summary>
    Public ReadOnly Property Experience_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Experience")
            If result = "" Then result = "Enter Experience"
            Return result
        End Get
    End Property

#End Region
#Region "Reason Property"

    ''' <summary>
    ''' Reason is loaded lazily. The first read of a record that is not newly Added calls
    ''' ReadReason, and later reads return the cached ItemModel value. Without an item model, the
    ''' value comes from the lookup view model's "Reason" entry, or Nothing if that is absent too.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Reason", MaxLength:=10000)>
    Public Property Reason As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Reason Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' Reason_Reading stops a re-entrant read while ReadReason is still running.
                    ' Reason_Read stops repeat loads. Added records skip the read entirely.
                    If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.Reason_Read AndAlso Not ItemModel.Reason_Reading Then ReadReason()
                    Return ItemModel.Reason
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Return Me.LKEventDelegateViewModel.GetValue(Of String)("Reason")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so this setter cannot clear Reason to Nothing; an empty string
            ' is stored normally. The setter uses ItemModel directly, so an item model must be
            ' present before assigning.
            If value IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the field, so
                ' PropertyModified receives the pre-change text.
                Dim oldValue As String = ItemModel.Reason
                If ChangePropertyValue(Of String)(ItemModel.Reason, value, "Reason") Then RaisePropertyChanged("Reason")
                ' The flags below are set even when ChangePropertyValue found no change, so
                ' assigning the same text still marks the record as modified.
                ItemModel.Reason_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Reason", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can supply the label through its ByRef argument. When it returns False, the
    ''' text resource keyed "Reason" is used, with "Reason" as its default.
    ''' </summary>
    Public ReadOnly Property Reason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Reason", result) Then result = EnsembleViewModel.GetTextString("Reason", "Reason")
            Return result
        End Get
    End Property

    Public ReadOnly Property Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Reason = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Reason_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Reason")
            If result = "" Then result = "Enter Reason"
            Return result
        End Get
    End Property

#End Region
#Region "ChangeRequestDate Property"

    ''' <summary>
    ''' A user formatter wins if it reports success. Otherwise a set date is rendered with the
    ''' dd-MMM-yy pattern in the current UI culture: two-digit day, abbreviated month name and
    ''' two-digit year. An unset date gives an empty string.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ChangeRequestDate", result) Then
                If ChangeRequestDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The nullable date is read from ItemModel when present, else from the lookup view model, else
    ''' it is Nothing. Design mode returns a fixed sample date so designers show a value.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ChangeRequestDate")>
    Public Property ChangeRequestDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.isDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ChangeRequestDate.HasValue Then
                        result = ItemModel.ChangeRequestDate
                    Else
                        result = Nothing
                    End If
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        result = Me.LKEventDelegateViewModel.GetValue(Of Date?)("ChangeRequestDate")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Date?)
            ' Unlike the string setters, this accepts Nothing, which is how
            ' ChangeRequestDate_IsChecked clears the date. On a real change, both the date and its
            ' formatted text raise notifications so bound displays refresh together.
            Dim oldValue As Date? = ItemModel.ChangeRequestDate
            If ChangePropertyValue(Of Date?)(ItemModel.ChangeRequestDate, value, "ChangeRequestDate") Then
                RaisePropertyChanged("ChangeRequestDate")
                RaisePropertyChanged("ChangeRequestDate_Formatted")
            End If
            ' The modified flags and PropertyModified run whether or not the value actually
            ' changed.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("ChangeRequestDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ChangeRequestDate", result) Then result = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Backs a checkbox, and the date's presence is the checked state. Unchecking clears the date;
    ''' checking sets today's date at midnight. Checking while already checked therefore replaces
    ''' any existing date with today.
    ''' </summary>
    Public Property ChangeRequestDate_IsChecked As Boolean
        Get
            Return ChangeRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = ChangeRequestDate.HasValue
            If Not value Then
                ChangeRequestDate = Nothing
            Else
                ChangeRequestDate = Date.Now.Date
            End If
            ' Visibility is re-raised because in View mode it depends on whether a date exists.
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            RaisePropertyChanged("ChangeRequestDate_Visible")
            PropertyModified(Of Boolean)("ChangeRequestDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule chain as the other fields, except Automatic in View mode tests HasValue rather
    ''' than comparing against an empty string.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ChangeRequestDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fallback prompt is used whenever the user-defined tooltip is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ChangeRequestDate")
            If result = "" Then result = "Enter ChangeRequestDate"
            Return result
        End Get
    End Property

#End Region
#Region "ChangeRequestInfo Property"

    ''' <summary>
    ''' Unlike Reason, this getter does no lazy read: it returns whatever ItemModel already holds.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
    Public Property ChangeRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ChangeRequestInfo
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Return Me.LKEventDelegateViewModel.GetValue(Of String)("ChangeRequestInfo")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored and ItemModel must be present. The setter has no per-field
            ' modified flag, unlike Reason_Modified.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.ChangeRequestInfo
                If ChangePropertyValue(Of String)(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then RaisePropertyChanged("ChangeRequestInfo")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ChangeRequestInfo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim result As String = ""
            ' The user label wins; otherwise the "ChangeRequestInfo" resource with "Change Request
            ' Info" as its default.
            If Not UserGetLabelDsc("ChangeRequestInfo", result) Then result = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Automatic mode hides the field in View mode only when the text is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
            Dim result As String = Me.UserDefinedToolTip("ChangeRequestInfo")
            If result = "" Then result = "Enter ChangeRequestInfo"
            Return result
        End Get
    End Property

#End Region
#Region "Tags Property"

    ''' <summary>
    ''' Same read path as ChangeRequestInfo: design placeholder, then ItemModel, then the lookup
    ''' view model, then Nothing.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Tags
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Return Me.LKEventDelegateViewModel.GetValue(Of String)("Tags")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored. Any other assignment, even an unchanged one, marks the item, the
            ' view model and the attached collection as modified.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.Tags
                If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Tags", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Tags", result) Then result = EnsembleViewModel.GetTextString("Tags", "Tags")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible rules are absolute; Automatic hides empty Tags only in View mode.
    ''' </summary>
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Tags = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Tags")
            If result = "" Then result = "Enter Tags"
            Return result
        End Get
    End Property

#End Region
#Region "FormWidth Property"

    ''' <summary>
    ''' A positive user width is used; zero or a negative value falls back to 800. UserGetFormWidth
    ''' is evaluated twice when positive.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

#End Region
#Region "FormHeight Property"

    ''' <summary>
    ''' Same rule as FormWidth, with a fallback of 1670.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 1670
            End If
        End Get
    End Property

#End Region
#End Region
#Region "ViewModels"

    Private Property vmLK As ObservableCollection(Of ILKEventDelegateViewModel)

    ''' <summary>
    ''' Casts the base LKViewModel, which InitLookupViewModel sets. CType yields Nothing when it is
    ''' Nothing, and throws InvalidCastException if it holds another type.
    ''' </summary>
    Public ReadOnly Property LKEventDelegateViewModel As LKEventDelegateViewModel
        Get
            Return CType(LKViewModel, LKEventDelegateViewModel)
        End Get
    End Property

#Region "IEventDelegateViewModel Implementation"
#End Region

#End Region
#Region "Initialisation"

    ''' <summary>
    ''' ParentCollection and Attached are set before anything else because the setters and lookup
    ''' getters consult them. Only attached instances join the collection's vmList, and
    ''' initialisation runs after the instance is registered.
    ''' </summary>
    Public Sub New(ParentCollection As EventDelegateViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

#Region "Define Links and ViewModel Dependancies"

#Region "Define Links"

    Protected Overrides Sub LoadLinkedTables()
    End Sub

#End Region

#Region "Define Lookups"
#End Region

#End Region
#Region "Initialise ViewModel"

    ''' <summary>
    ''' The tab index and item type description are always set. The menu toolbar is built only
    ''' outside design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "EventDelegates"
        If Not Bootstrapper.isDesignMode Then Me.DefineMenuToolBar()
    End Sub

#End Region
#Region "Create LookupViewModel"

    ''' <summary>
    ''' Creates the lookup view model with a fresh lookup model and stores it in LKViewModel. The
    ''' field getters then read from it when there is no ItemModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lookupViewModel As New LKEventDelegateViewModel()
        lookupViewModel.LKEventDelegateModel = New Tortenix.Models.LKEventDelegateModel()
        LKViewModel = lookupViewModel
    End Sub

#End Region

#End Region
#Region "Lookup Tables"

#Region "Event"

    ''' <summary>
    ''' When the view model belongs to a collection, the collection's list is returned so every row
    ''' shares one copy. The setter writes only the local field, so the getter keeps returning the
    ''' collection's list in that case. A change raises "Event", not "EventLK".
    ''' </summary>
    Public Property EventLK As List(Of LKEventViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.EventLK
            Else
                Return m_EventLK
            End If
        End Get
        Set(value As List(Of LKEventViewModel))
            If ChangePropertyValue(Of List(Of LKEventViewModel))(m_EventLK, value, "") Then RaisePropertyChanged("Event")
        End Set
    End Property

#End Region
#Region "AvailableEvent"
#End Region
#Region "LeaveReason"

    ''' <summary>
    ''' Same shared-list pattern as EventLK; a change notifies under "LeaveReason".
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LeaveReasonLK
            Else
                Return m_LeaveReasonLK
            End If
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            If ChangePropertyValue(Of List(Of LKLeaveReasonViewModel))(m_LeaveReasonLK, value, "") Then RaisePropertyChanged("LeaveReason")
        End Set
    End Property

#End Region
#Region "AvailableLeaveReason"
#End Region
#Region "DiscountCode"

    ''' <summary>
    ''' Shared-list pattern; the setter notifies under "DiscountCode".
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.DiscountCodeLK
            Else
                Return m_DiscountCodeLK
            End If
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            If ChangePropertyValue(Of List(Of LKDiscountCodeViewModel))(m_DiscountCodeLK, value, "") Then RaisePropertyChanged("DiscountCode")
        End Set
    End Property

#End Region
#Region "AvailableDiscountCode"
#End Region
#Region "Bursary"

    ''' <summary>
    ''' Shared-list pattern; the setter notifies under "Bursary".
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.BursaryLK
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            If ChangePropertyValue(Of List(Of LKBursaryViewModel))(m_BursaryLK, value, "") Then RaisePropertyChanged("Bursary")
        End Set
    End Property

#End Region
#Region "AvailableBursary"
#End Region
#Region "VATCode"

    ''' <summary>
    ''' Shared-list pattern; the setter notifies under "VATCode".
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.VATCodeLK
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(Of List(Of LKVATCodeViewModel))(m_VATCodeLK, value, "") Then RaisePropertyChanged("VATCode")
        End Set
    End Property

#End Region
#Region "AvailableVATCode"
#End Region
#Region "InterestSource"

    ''' <summary>
    ''' Shared-list pattern; the setter notifies under "InterestSource".
    ''' </summary>
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.InterestSourceLK
            Else
                Return m_InterestSourceLK
            End If
        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            If ChangePropertyValue(Of List(Of LKInterestSourceViewModel))(m_InterestSourceLK, value, "") Then RaisePropertyChanged("InterestSource")
        End Set
    End Property

#End Region
#Region "AvailableInterestSource"
#End Region
#Region "TortenixForm"

    ''' <summary>
    ''' Shared-list pattern; the setter notifies under "TortenixForm".
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TortenixFormLK
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(Of List(Of LKTortenixFormViewModel))(m_TortenixFormLK, value, "") Then RaisePropertyChanged("TortenixForm")
        End Set
    End Property

#End Region
#Region "AvailableTortenixForm"
#End Region
#Region "ContactTag"

    ''' <summary>
    ''' Unlike the other lookups, the setter assigns the field directly and raises no change
    ''' notification.
    ''' </summary>
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ContactTagLK
            Else
                Return m_ContactTagLK
            End If
        End Get
        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set
    End Property

#End Region
#Region "AvailableContactTag"
#End Region

#End Region

#Region "Looked Up Values"

    ''' <summary>
    ''' Resolution order matters. First, if the collection's parent record card is exactly an
    ''' EventViewModel (subclasses fail the GetType Is test), that event's own lookup is returned
    ''' and EventID is not consulted. Next, if the relevant lookup list is Nothing, the result is
    ''' Nothing. Otherwise the cached match is reused while its ID equals EventID, or the list is
    ''' scanned again.
    ''' </summary>
    Public Property EventID_EventLK As LKEventViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(EventViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, EventViewModel).LKEventViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.EventLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso EventLK Is Nothing Then
                Return Nothing
            Else
                ' Example: EventID is 7 and the cache holds ID 5. The cache is cleared and the
                ' first entry with ID 7 is stored. If no entry matches, the cache stays Nothing
                ' and so does the result.
                If m_EventID_EventLK Is Nothing OrElse m_EventID_EventLK.ID <> EventID Then
                    m_EventID_EventLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        For Each lookup As LKEventViewModel In ParentCollection.EventLK
                            If lookup.ID = EventID Then
                                m_EventID_EventLK = lookup
                                Exit For
                            End If
                        Next
                    Else
                        For Each lookup As LKEventViewModel In EventLK
                            If lookup.ID = EventID Then
                                m_EventID_EventLK = lookup
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_EventID_EventLK
            End If
        End Get
        Set(value As LKEventViewModel)
            ' The cache takes the assigned lookup immediately. EventID and the modified flags
            ' change only when the lookup is non-Nothing and its ID differs. Assigning Nothing
            ' just empties the cache, and the next read rebuilds it from EventID.
            m_EventID_EventLK = value
            If m_EventID_EventLK IsNot Nothing AndAlso EventID <> m_EventID_EventLK.ID Then
                EventID = m_EventID_EventLK.ID
                ' Attached rows flag the collection; detached rows flag only themselves.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The null-conditional returns Nothing when no event lookup resolves.
    ''' </summary>
    Public ReadOnly Property EventID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return EventID_EventLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only text taken from the resolved event lookup; it is Nothing when no event is found.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EventDsc Value)"
            Else
                Return EventID_EventLK?.EventDsc
            End If
        End Get
    End Property

#End Region

End Class
