' Wraps one consultation event session row for a per-teacher dashboard as a list item held by a
' typed parent collection. Every data property reads from ItemModel. Every setter writes through
' ChangePropertyValue, raises change notifications, flags the model, the item and (when attached)
' the parent collection as modified, and then reports PropertyModified with the prior value.
' Companion _Label, _Visible, _ToolTip and _Formatted properties consult user hooks first and fall
' back to built-in defaults. The constructor links the item to its collection but never assigns
' ItemModel, so a caller must set it afterwards; until then getters yield default values and
' setters do nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ConsultationEventSession_SelectDashboardByTeacherEventViewModel
    Inherits ListItemBaseViewModel

#Region "Parent Collection"

    ''' <summary>
    ''' Typed view of ParentListCollection, which only the constructor assigns and only outside
    ''' design mode, so it can be Nothing; the Parent properties below guard for that.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ConsultationEventSession_SelectDashboardByTeacherEventViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

#End Region

#Region "Item Model Base  and Item Model"

    ''' <summary>
    ''' Typed view over ItemModelBase; each data property below goes through it, and each setter is
    ''' a no-op while it is Nothing.
    ''' </summary>
    Public Property ItemModel As ConsultationEventSession_SelectDashboardByTeacherEventModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ConsultationEventSession_SelectDashboardByTeacherEventModel)
            ItemModelBase = value
        End Set
    End Property


#End Region

#Region "View Model Properties and Methods"

#Region "Property ConsultationEvent"

    ''' <summary>
    ''' Pairs the property with a table and column name; the session fields use
    ''' tblConsultationEventSession while the event description and event dates use
    ''' tblConsultationEvent.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ConsultationEvent")>
    Public Property ConsultationEvent As Guid
        Get
            ' Design mode returns a fixed placeholder before ItemModel is touched, so a designer
            ' can bind without any model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ConsultationEvent
            End If
            ' With no model, Nothing converts to the Guid default value.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue, which receives the model
                ' value by reference and may overwrite it; PropertyModified needs the old value.
                Dim OldValue As Guid = ItemModel.ConsultationEvent
                ' Only the notification depends on an actual change; the modified flags and
                ' PropertyModified below run on every assignment, so setting the same Guid again
                ' still marks the model, the item and an attached parent as modified.
                If ChangePropertyValue(ItemModel.ConsultationEvent, value, "ConsultationEvent") Then
                    RaisePropertyChanged("ConsultationEvent")
                End If
                ItemModel.MarkAsModified
                ' Modification reaches the collection only for items constructed with Attach =
                ' True; a detached item changes only its own flag.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ConsultationEvent", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEvent_Label As String
        Get
            Dim Result = ""
            ' UserGetLabelDsc can supply the label through its by-reference argument; when it
            ' returns False, the language lookup by key supplies text with an English default.
            If Not UserGetLabelDsc("ConsultationEvent", Result) Then
                Result = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ConsultationEvent_Visible As Boolean
        Get
            ' A user hook decision of NO or YES overrides everything; USE_EXISTING falls through
            ' to the view-mode rules, and for this field every view mode shows it.
            Select Case UserCodeCheckVisibility("ConsultationEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than the three handled cases.
            Return False
        End Get
    End Property

    Public ReadOnly Property ConsultationEvent_ToolTip As String
        Get
            ' A Nothing from the hook also compares equal to "" in VB, so a missing or blank hook
            ' tooltip both fall back to the generic text.
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEvent")
            If ToolTip = "" Then ToolTip = "Enter ConsultationEvent"
            Return ToolTip
        End Get
    End Property


#End Region

#Region "Property ConsultationEventDsc"


    ''' <summary>
    ''' MaxLength 100 is carried on the attribute only; the setter below does not itself check the
    ''' length.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)>
    Public Property ConsultationEventDsc As String
        Get
            ' Design mode shows placeholder text instead of reading a model.
            If Bootstrapper.IsDesignMode Then Return "(ConsultationEventDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ConsultationEventDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no model write and no modified flags. An
            ' empty string still passes and is treated as a real value.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ConsultationEventDsc
                If ChangePropertyValue(ItemModel.ConsultationEventDsc, value, "ConsultationEventDsc") Then
                    RaisePropertyChanged("ConsultationEventDsc")
                End If
                ItemModel.MarkAsModified
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ConsultationEventDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventDsc_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("ConsultationEventDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ConsultationEventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty description hides the field; because VB string
                            ' "=" treats Nothing as "", a model with no description or no model at
                            ' all also hides it.
                            If ConsultationEventDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ConsultationEventDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEventDsc")
            If ToolTip = "" Then ToolTip = "Enter ConsultationEventDsc"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Property ConsultationEventSession"

    ''' <summary>
    ''' Same read/write pattern as ConsultationEvent: placeholder in design mode, default Guid
    ''' without a model, and modified flags set on every assignment.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ConsultationEventSession")>
    Public Property ConsultationEventSession As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ConsultationEventSession
            End If
            ' Without a model, this converts to the Guid default value.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ConsultationEventSession
                If ChangePropertyValue(ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then
                    RaisePropertyChanged("ConsultationEventSession")
                End If
                ItemModel.MarkAsModified
                ' Propagates to the collection only when attached, as with the other setters.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ConsultationEventSession", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventSession_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("ConsultationEventSession", Result) Then
                Result = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession_Visible As Boolean
        Get
            ' A USE_EXISTING hook result shows this key in every view mode, just as for
            ' ConsultationEvent.
            Select Case UserCodeCheckVisibility("ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEventSession")
            If ToolTip = "" Then ToolTip = "Enter ConsultationEventSession"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Property EventFromDate"

    ''' <summary>
    ''' The user hook can provide the text; otherwise the date is rendered as two-digit day,
    ''' abbreviated month name and two-digit year in the current UI culture, so the month name
    ''' follows the user's language.
    ''' </summary>
    Public ReadOnly Property EventFromDate_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("EventFromDate", Result) Then
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventFromDate)
            End If
            Return Result
        End Get
    End Property


    <VSEditor("tblConsultationEvent", "EventFromDate")>
    Public Property EventFromDate As Date
        Get
            ' CDate parses this literal with the current culture; it is only a designer
            ' placeholder.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventFromDate
            End If
            ' Without a model, this yields the Date default value, which the View-mode visibility
            ' check treats as empty.
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.EventFromDate
                If ChangePropertyValue(ItemModel.EventFromDate, value, "EventFromDate") Then
                    ' The formatted text is derived from this value, so it is notified together
                    ' with it to keep bound text in step.
                    RaisePropertyChanged("EventFromDate")
                    RaisePropertyChanged("EventFromDate_Formatted")
                End If
                ItemModel.MarkAsModified
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("EventFromDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventFromDate_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("EventFromDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("EventFromDate", "Event From Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing a Date with Nothing tests for the default Date, so an
                            ' unset date or a missing model hides the field in View mode.
                            If EventFromDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventFromDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EventFromDate")
            If ToolTip = "" Then ToolTip = "Enter EventFromDate"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Property EventToDate"

    Public ReadOnly Property EventToDate_Formatted As String
        Get
            Dim Result = ""
            ' Same fallback as EventFromDate_Formatted: hook first, then the culture-aware short
            ' day-month-year pattern.
            If Not UserGetFormattedValue("EventToDate", Result) Then
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventToDate)
            End If
            Return Result
        End Get
    End Property


    <VSEditor("tblConsultationEvent", "EventToDate")>
    Public Property EventToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventToDate
            End If
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.EventToDate
                ' The raw and formatted notifications are raised only on a real change, but the
                ' modified flags below are still set on every assignment.
                If ChangePropertyValue(ItemModel.EventToDate, value, "EventToDate") Then
                    RaisePropertyChanged("EventToDate")
                    RaisePropertyChanged("EventToDate_Formatted")
                End If
                ItemModel.MarkAsModified
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("EventToDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventToDate_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("EventToDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("EventToDate", "Event To Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property EventToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same rule as EventFromDate: a default Date counts as empty in View
                            ' mode.
                            If EventToDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventToDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EventToDate")
            If ToolTip = "" Then ToolTip = "Enter EventToDate"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Property FromDate"

    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim Result = ""
            ' Same fallback as the other date formatters, applied to the session's own FromDate.
            If Not UserGetFormattedValue("FromDate", Result) Then
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' FromDate and ToDate belong to the session table, unlike the EventFromDate and EventToDate
    ''' event columns above.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "FromDate")>
    Public Property FromDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.FromDate
            End If
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.FromDate
                If ChangePropertyValue(ItemModel.FromDate, value, "FromDate") Then
                    RaisePropertyChanged("FromDate")
                    RaisePropertyChanged("FromDate_Formatted")
                End If
                ItemModel.MarkAsModified
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FromDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("FromDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a default Date hides the field; every other mode shows
                            ' it.
                            If FromDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FromDate")
            If ToolTip = "" Then ToolTip = "Enter FromDate"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Property LastNotification"

    Public ReadOnly Property LastNotification_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("LastNotification", Result) Then
                ' The nullable date is formatted only when present, so a missing value gives ""
                ' rather than a formatted default.
                If LastNotification IsNot Nothing Then
                    Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastNotification)
                End If
            End If
            Return Result
        End Get
    End Property


    <VSEditor("tblConsultationEventSession", "LastNotification")>
    Public Property LastNotification As Date?
        Get
            ' CDate gives a Date, which widens to the nullable return type for the designer
            ' placeholder.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' Whether the inner check passes or not, an absent value ends at Nothing, leaving
                ' the nullable empty.
                If ItemModel.LastNotification IsNot Nothing Then
                    Return ItemModel.LastNotification
                End If
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                ' The prior nullable value is kept for PropertyModified, because
                ' ChangePropertyValue may overwrite the model field.
                Dim OldValue As Date? = ItemModel.LastNotification
                If ChangePropertyValue(ItemModel.LastNotification, value, "LastNotification") Then
                    RaisePropertyChanged("LastNotification")
                    RaisePropertyChanged("LastNotification_Formatted")
                    ' Visibility is notified as well because, in View mode, it depends on whether
                    ' a value is present.
                    RaisePropertyChanged("LastNotification_Visible")
                End If
                ItemModel.MarkAsModified
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LastNotification", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Checkbox facade over LastNotification: checked means a value is present. Checking stores
    ''' today's date with the time stripped, and unchecking clears it. Both go through the
    ''' LastNotification setter, so its notifications and modified flags apply too. Checking an item
    ''' that already has a date replaces that date with today's.
    ''' </summary>
    Public Property LastNotification_IsChecked As Boolean
        Get
            Return LastNotification IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Captured before the assignment below changes LastNotification. For example, checking
            ' an empty item reports PropertyModified with False as the old value.
            Dim OldValue = LastNotification IsNot Nothing
            If Not value Then
                ' When ItemModel is Nothing, the LastNotification setter does nothing, yet the
                ' notifications below still fire and IsChecked stays False.
                LastNotification = Nothing
            Else
                LastNotification = Date.Now.Date
            End If
            RaisePropertyChanged("LastNotification_IsChecked")
            RaisePropertyChanged("LastNotification_Visible")
            PropertyModified("LastNotification_IsChecked", OldValue, True)
        End Set
    End Property


    Public ReadOnly Property LastNotification_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("LastNotification", Result) Then
                Result = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' In View mode an empty date hides the field, while other modes always show it so a value can
    ''' be entered.
    ''' </summary>
    Public ReadOnly Property LastNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The nullable value is tested with Is Nothing rather than compared
                            ' with a default date.
                            If LastNotification Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LastNotification_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LastNotification")
            If ToolTip = "" Then ToolTip = "Enter LastNotification"
            Return ToolTip
        End Get
    End Property



#End Region

#Region "Property TeacherID"

    ''' <summary>
    ''' Follows the same Guid pattern as ConsultationEvent and ConsultationEventSession.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherID
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TeacherID
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                End If
                ItemModel.MarkAsModified
                ' Marks an attached parent collection as modified even when the Guid did not
                ' change.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TeacherID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TeacherID", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' A USE_EXISTING hook result makes this key visible in every view mode.
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TeacherID")
            If ToolTip = "" Then ToolTip = "Enter TeacherID"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Property ToDate"

    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim Result = ""
            ' Hook first, then the culture-aware short day-month-year pattern used by the other
            ' dates.
            If Not UserGetFormattedValue("ToDate", Result) Then
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return Result
        End Get
    End Property


    <VSEditor("tblConsultationEventSession", "ToDate")>
    Public Property ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ToDate
            End If
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.ToDate
                ' Formatted text is refreshed together with the raw date only on a real change.
                If ChangePropertyValue(ItemModel.ToDate, value, "ToDate") Then
                    RaisePropertyChanged("ToDate")
                    RaisePropertyChanged("ToDate_Formatted")
                End If
                ItemModel.MarkAsModified
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ToDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("ToDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_EXISTING
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with FromDate, a default Date is treated as empty in View mode.
                            If ToDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ToDate")
            If ToolTip = "" Then ToolTip = "Enter ToDate"
            Return ToolTip
        End Get
    End Property

#End Region


#Region "Parent Properties"

    ''' <summary>
    ''' Delegates up through the collection; gives Nothing when no collection is linked, for example
    ''' in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, returning Nothing without a linked collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#End Region


    ''' <summary>
    ''' Outside design mode, stores the collection and the attach flag, and an attached item appends
    ''' itself to the collection's VmList; in design mode the arguments are ignored and
    ''' ParentCollection stays unset. ItemTypeDsc is set before InitialiseViewModel and
    ''' DefineMenuToolBar run, and no model is assigned here.
    ''' </summary>
    Public Sub New(ParentCollection As ConsultationEventSession_SelectDashboardByTeacherEventViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' Me selects the property, which reads the ParentListCollection just stored rather
                ' than the parameter of the same name; a Nothing collection with Attach = True
                ' fails here.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "ConsultationEventSession_SelectDashboardByTeacherEvents"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ConsultationEventSession_SelectDashboardByTeacherEventViewModel_DesignMode As ConsultationEventSession_SelectDashboardByTeacherEventViewModel
        Get
            ' Outside design mode, the new item attaches to a fresh, otherwise unused collection;
            ' in design mode the constructor skips linking altogether.
            Dim NewVM = New ConsultationEventSession_SelectDashboardByTeacherEventViewModel(New ConsultationEventSession_SelectDashboardByTeacherEventViewModelCollection, True)
            Dim NewModel = New ConsultationEventSession_SelectDashboardByTeacherEventModel
            ' The model is assigned after construction because the constructor never sets one, so
            ' the item's properties read an empty model.
            NewVM.ItemModelBase = NewModel
            Return NewVM
        End Get
    End Property


End Class
