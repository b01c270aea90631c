' Exposes one session-event record (timestamp, JSON payload, event key and session key) to a bound
' UI, plus read-only details of the linked session taken from a session lookup list. Each editable
' field reads from the loaded ItemModel when there is one, and otherwise falls back to the lookup
' view model. Each field also has companion label, tooltip, visibility and sometimes
' formatted-text properties, and each of these consults a user override hook before using its
' default. Every setter marks the model, the item and any attached parent collection as modified,
' then reports the old value. Loading goes through GetItemAsync, which fetches through
' SessionEventProxy and loads lookups only for standalone items. Saving goes through
' SaveDataAsync, which runs the before-update hook, the proxy update and the after-update hook in
' order, then pushes a sync copy.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SessionEventViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Standard Column Handling Functions"
    ''' <summary>
    ''' The cast gives Nothing when no parent list is set and throws if the parent list is of
    ''' another collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As SessionEventViewModelCollection
        Get
            Return CType(ParentListCollection, SessionEventViewModelCollection)
        End Get
    End Property

    Public Overloads Property ItemModel() As SessionEventModel
        Get
            ' Typed view over the base model slot; assigning a different model type to
            ' ItemModelBase makes this getter throw.
            Return CType(ItemModelBase, SessionEventModel)
        End Get
        Set(ByVal value As SessionEventModel)
            ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property DateTimeStamp_Formatted() As String
        Get
            ' The user hook gets the first chance to supply the text; the culture-based date
            ' format is only the fallback.
            Dim sHTML As String = ""
            If UserGetFormattedValue("DateTimeStamp", sHTML) = False Then
                ' Uses the UI culture for month names, so 1 Jan 2000 gives "01-Jan-00" under an
                ' English culture.
                sHTML = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateTimeStamp)
            End If
            Return sHTML
        End Get
    End Property

    <VSEditor("tblSessionEvent", "DateTimeStamp")>
    Public Property DateTimeStamp() As Date
        Get
            ' The getter checks sources in order: a fixed sample in design mode, the loaded model,
            ' then the lookup row. With none of these it returns Nothing, which for a Date is
            ' Date.MinValue.
            If IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DateTimeStamp
            ElseIf LKSessionEventViewModel IsNot Nothing Then
                Return LKSessionEventViewModel.GetValue(Of Date)("DateTimeStamp")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                ' The prior value is read before ChangePropertyValue runs, so PropertyModified
                ' receives what was there before the assignment.
                Dim oldValue As Date = ItemModel.DateTimeStamp
                ' Change notifications are raised only when ChangePropertyValue reports a change.
                ' The formatted companion is notified too, so its bound text refreshes.
                If ChangePropertyValue(ItemModel.DateTimeStamp, value, "DateTimeStamp") Then
                    RaisePropertyChanged("DateTimeStamp")
                    RaisePropertyChanged("DateTimeStamp_Formatted")
                End If
                ' These steps run on every assignment, even when the value is unchanged, so any
                ' set marks the record and its attached parent collection as modified.
                ItemModel.MarkAsModified()
                ' Only attached items flag the parent collection; detached items track their
                ' modified state on their own.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DateTimeStamp", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DateTimeStamp_Label() As String
        Get
            Dim sHTML As String = ""
            ' UserGetLabelDsc can replace the label. Otherwise the language table is looked up by
            ' key, with the English text as the default.
            If UserGetLabelDsc("DateTimeStamp", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("DateTimeStamp", "Date Time Stamp")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property DateTimeStamp_Visible() As Boolean
        Get
            ' Hide and Show from the user hook win outright. With no user decision, the rule
            ' depends on the view mode, and any unrecognised result hides the field.
            Select Case UserCodeCheckVisibility("DateTimeStamp")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.vmViewMode Then
                        ' In VB the string "00:00:00" converts to midnight on the default date,
                        ' which equals an unset Date. In view mode this hides a timestamp that was
                        ' never filled in.
                        If DateTimeStamp = "00:00:00" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DateTimeStamp_ToolTip() As String
        Get
            ' An empty user tooltip falls through to the localised default text.
            Dim sToolTip As String = UserDefinedToolTip("DateTimeStamp")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("DateTimeStamp_ToolTip", "Enter Date Time Stamp")
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblSessionEvent", "EventJson", MaxLength:=10000)>
    Public Property EventJson() As String
        Get
            If IsDesignMode Then
                Return "(EventJson Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventJson
            ElseIf LKSessionEventViewModel IsNot Nothing Then
                ' Without a loaded model, the value is read by column name from the lookup row.
                Return LKSessionEventViewModel.GetValue(Of String)("EventJson")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: no change is made and no modified flags are
            ' set.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.EventJson
                If ChangePropertyValue(ItemModel.EventJson, value, "EventJson") Then
                    RaisePropertyChanged("EventJson")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("EventJson", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property EventJson_Label() As String
        Get
            Dim sHTML As String = ""
            If UserGetLabelDsc("EventJson", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("EventJson", "Event Json")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property EventJson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventJson")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.vmViewMode Then
                        ' A Nothing payload also compares equal to "" in VB, so both null and
                        ' empty JSON are hidden in view mode.
                        If EventJson = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property EventJson_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("EventJson")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("EventJson_ToolTip", "Enter Event Json")
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblSessionEvent", "SessionEvent")>
    Public Property SessionEvent() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SessionEvent
            ElseIf LKSessionEventViewModel IsNot Nothing Then
                ' The key here comes from the lookup row's "ID" column rather than a column named
                ' after the property.
                Return LKSessionEventViewModel.GetValue(Of Guid)("ID")
            Else
                ' Returning Nothing for a Guid yields Guid.Empty.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.SessionEvent
                ' Only a real change raises notifications; the modified bookkeeping below still
                ' runs on every set.
                If ChangePropertyValue(ItemModel.SessionEvent, value, "SessionEvent") Then
                    RaisePropertyChanged("SessionEvent")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SessionEvent", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SessionEvent_Label() As String
        Get
            Dim sHTML As String = ""
            If UserGetLabelDsc("SessionEvent", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("SessionEvent", "Session Event")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionEvent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionEvent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a user override the event key is
                    ' always shown.
                    If ViewMode = enumViewMode.vmViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property SessionEvent_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("SessionEvent")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("SessionEvent_ToolTip", "Enter Session Event")
            Return sToolTip
        End Get
    End Property


    <VSEditor("tblSessionEvent", "SessionID")>
    Public Property SessionID() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SessionID
            ElseIf LKSessionEventViewModel IsNot Nothing Then
                Return LKSessionEventViewModel.GetValue(Of Guid)("SessionID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.SessionID
                If ChangePropertyValue(ItemModel.SessionID, value, "SessionID") Then
                    RaisePropertyChanged("SessionID")
                    ' A dependent property name is notified too, so bindings that derive from the
                    ' session key refresh when it changes.
                    RaisePropertyChanged("SessionID_SessionIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SessionID", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SessionID_Label() As String
        Get
            Dim sHTML As String = ""
            If UserGetLabelDsc("SessionID", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("SessionID", "Session ID")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.vmViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property SessionID_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("SessionID")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("SessionID_ToolTip", "Enter Session ID")
            Return sToolTip
        End Get
    End Property


    Public ReadOnly Property LKSessionEventViewModel() As LKSessionEventViewModel
        Get
            ' Cast of the base lookup slot; Nothing when no lookup view model was supplied or
            ' initialised.
            Return CType(LKViewModel, LKSessionEventViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A standalone item has no root view model; an attached item reports the root of its
            ' collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If

        End Get
    End Property

#End Region

#Region "New, InitialiseData and Instance Specific New Routines"
    Public Sub New(ByVal ParentCollection As SessionEventViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)

        ' The null-conditional access lets an item be built without a parent collection, in which
        ' case ParentViewModel stays Nothing.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching requires a parent collection, since the item adds itself to that collection's
        ' VmList.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' All fields are assigned before InitialiseViewModel runs, so initialisation sees the
        ' parent, the model and the lookup settings.
        ItemTypeDsc = "SessionEvents"
        InitialiseViewModel()
    End Sub
#End Region


#Region "Lookup List Handling Routines"

    Protected Overrides Sub InitLookupViewModel()
        ' Creates a fresh lookup view model around an empty lookup model.
        LKViewModel = New LKSessionEventViewModel With {.LKSessionEventModel = New LKSessionEventModel()}
    End Sub



    Public Property SessionLK() As List(Of LKSessionViewModel)
        Get
            ' Attached items share the parent collection's session list. The locally stored list
            ' is only returned when there is no parent collection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SessionLK
            End If
            Return Me.m_SessionLK
        End Get
        Set(value As List(Of LKSessionViewModel))
            ' The setter writes only the local field and raises "Session" when the value changes.
            If ChangePropertyValue(m_SessionLK, value, "") Then
                RaisePropertyChanged("Session")
            End If
        End Set

    End Property
    Dim m_SessionLK As List(Of LKSessionViewModel)
    Dim m_SessionID_SessionLK As LKSessionViewModel




    Public ReadOnly Property AvailableSessionLK() As List(Of LKSessionViewModel)
        Get
            ' A list from GetAvailableLK takes precedence. Otherwise the full session list is
            ' filtered by FilterLookup. When neither exists the result is Nothing.
            Dim AvailableLK = GetAvailableLK(Of LKSessionViewModel)()
            If AvailableLK IsNot Nothing Then Return AvailableLK.ToList()
            If SessionLK IsNot Nothing Then Return FilterLookup("Session", SessionLK)
            Return Nothing
        End Get
    End Property


#End Region
#Region "Standard Properties Routines"

    <VSEditor("tblSession", "UserID")>
    Public ReadOnly Property SessionID_UserID() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional access yields a nullable Guid, and If falls back to Guid.Empty
            ' when no linked session row is present.
            Return If(SessionID_SessionLK?.UserID, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property SessionID_UserID_Label() As String
        Get
            Dim sHTML As String = ""
            If UserGetLabelDsc("SessionID_UserID", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionID_UserID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionID_UserID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.vmViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSession", "MenuItemKey", MaxLength:=100)>
    Public ReadOnly Property SessionID_MenuItemKey() As String
        Get
            If IsDesignMode Then Return "(MenuItemKey Value)"
            ' Returns Nothing when no linked session row is present, and the visibility check
            ' below treats that the same as an empty string.
            Return SessionID_SessionLK?.MenuItemKey
        End Get
    End Property
    Public ReadOnly Property SessionID_MenuItemKey_Label() As String
        Get
            Dim sHTML As String = ""
            If UserGetLabelDsc("SessionID_MenuItemKey", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("MenuItemKey", "Menu Item Key")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionID_MenuItemKey_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionID_MenuItemKey")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.vmViewMode Then
                        If SessionID_MenuItemKey = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSession", "StartDateTime")>
    Public ReadOnly Property SessionID_StartDateTime() As Date
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' A missing session row gives Date.MinValue, which the visibility rule below treats as
            ' unset.
            Return If(SessionID_SessionLK?.StartDateTime, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property SessionID_StartDateTime_Formatted() As String
        Get
            Dim sHTML As String = ""
            If UserGetFormattedValue("SessionID_StartDateTime", sHTML) = False Then
                ' Same fallback pattern as the event timestamp: a user-formatted value first, then
                ' a day-month-year format in the UI culture.
                sHTML = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SessionID_StartDateTime)
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionID_StartDateTime_Label() As String
        Get
            Dim sHTML As String = ""
            If UserGetLabelDsc("SessionID_StartDateTime", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionID_StartDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionID_StartDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.vmViewMode Then
                        ' Date.MinValue equals the converted "00:00:00", so a missing linked
                        ' session hides the start time in view mode.
                        If SessionID_StartDateTime = "00:00:00" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSession", "EndDateTime")>
    Public ReadOnly Property SessionID_EndDateTime() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' This stays Nothing both when the session row is missing and when the session has no
            ' end time.
            Return SessionID_SessionLK?.EndDateTime
        End Get
    End Property

    Public ReadOnly Property SessionID_EndDateTime_Formatted() As String
        Get
            Dim sHTML As String = ""
            If UserGetFormattedValue("SessionID_EndDateTime", sHTML) = False Then
                ' A Nothing end time leaves the text empty rather than formatting a default date.
                If SessionID_EndDateTime IsNot Nothing Then sHTML = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SessionID_EndDateTime)
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionID_EndDateTime_Label() As String
        Get
            Dim sHTML As String = ""
            If UserGetLabelDsc("SessionID_EndDateTime", sHTML) = False Then
                sHTML = XperiosLanguage.GetLanguageString("EndDateTime", "End Date Time")
            End If
            Return sHTML
        End Get
    End Property

    Public ReadOnly Property SessionID_EndDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionID_EndDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.vmViewMode Then
                        ' In view mode an absent end time hides the field; in edit mode it is
                        ' always shown.
                        If SessionID_EndDateTime Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Standard Table Access Function"


    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Loads only when no model is present; otherwise it returns an empty reply without calling
        ' the server.
        If ItemModel Is Nothing Then
            ' The ID used for the fetch comes from SessionEvent, which falls back to the lookup
            ' row's ID or Guid.Empty when no model is loaded.
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim src As ServerReplyContext
        src = Await GetItemAsync(SessionEvent, IncludeDependantsMask)
        Return src
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before anything else, so the hooks that follow can
        ' read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync says no refresh is needed, the call returns an empty reply and
        ' keeps the current model.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        ' Standalone items load their own lookups. Attached items read the lookup lists through
        ' the parent collection instead.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' BeforeGetItem runs before the proxy call, and AfterGetItemAsync runs only after the
        ' model and linked tables are in place.
        BeforeGetItem()
        Dim SEP As New SessionEventProxy(UseMaster, False)
        Dim srmr As ServerModelReplyContext(Of SessionEventModel) = Await SEP.GetSessionEventModelAsync(ID)
        If srmr.Success = True Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' message carrying the requested ID.
            If srmr.Model Is Nothing Then
                srmr.ResultInformation = ""
                srmr.Success = False
                srmr.ErrorContext = New ErrorContext($"SessionEvent with ID {ID} not found", "", "")
            Else
                ItemModel = srmr.Model
                ' The results of LoadLinkedTablesAsync and AfterGetItemAsync are not inspected;
                ' the returned reply reflects only the proxy fetch.
                Dim src = Await LoadLinkedTablesAsync()
                Dim aagits = Await AfterGetItemAsync()
                ' Modified is cleared last, after the model assignment and hooks, so a freshly
                ' loaded item starts out unmodified.
                Modified = False
            End If
        End If
        Return srmr.ToServerReplyContext()
    End Function


    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns an already completed empty reply; no linked tables are fetched for this record.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no dependent tables to load here, so GetItemAsync gets an empty reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The before-update hook, the proxy update and the after-update hook run in order. The
        ' first failure returns at once, leaving Modified set.
        Dim src = Await BeforeUpdateUserCodeAsync()
        If Not src.Success Then Return src
        Dim SEP As New SessionEventProxy(UseMaster, False)

        src = Await SEP.UpdateSessionEventModelAsync(ItemModel)
        If Not src.Success Then Return src
        src = Await AfterUpdateUserCodeAsync()
        If Not src.Success Then Return src
        ' Modified is cleared only after all three steps succeed. The reply returned is the one
        ' from the after-update hook.
        Modified = False
        ' The sync push happens after the save has been reported successful, and its outcome does
        ' not change the returned reply.
        Await UpdateLKDataAsync(SEP)
        Return src
    End Function

    Public Async Function UpdateLKDataAsync(ByVal SessionEventProxy As SessionEventProxy) As Task
        ' Needs a loaded ItemModel. Records that are neither added, modified nor deleted send
        ' nothing.
        If ItemModel.WasAddedOrModified() Then
            ' Builds a separate model from the current property values, so the sync call gets
            ' those four fields rather than the live ItemModel.
            Dim med As New SessionEventModel With {
                                                .SessionEvent = SessionEvent,
                                                .SessionID = SessionID,
                                                .DateTimeStamp = DateTimeStamp,
                                                .EventJson = EventJson
                                            }
            Await SessionEventProxy.UpdateSessionEventToSyncAsync(True, med)
        ElseIf ItemModel.WasDeleted() Then
            ' A deletion sends only the record key.
            Await SessionEventProxy.DeleteSessionEventToSyncAsync(True, SessionEvent)
        End If
    End Function


#End Region
#Region "Lookup ViewModel Loading Routines"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set before the awaits, so overlapping or repeated calls skip the reload; a
        ' failed load is not retried.
        If LookupsLoaded = False Then
            LookupsLoaded = True
            Dim sea = New SessionProxy(UseMaster, False).SessionLookupAsync("")
            Dim a As List(Of LKSessionViewModel)
            ' ConfigureAwait(False) lets the rest of this block resume off the original
            ' synchronisation context, so the assignments and notifications below may run on a
            ' pool thread.
            Dim r = CType(Await sea.ConfigureAwait(False), ServerLKModelListReplyContext(Of LKSessionModel))
            a = New List(Of LKSessionViewModel)
            If r.Success Then
                For Each xm In r.ModelList
                    Dim lkm As New LKSessionViewModel With {.LKSessionModel = xm}

                    a.Add(lkm)
                Next
                SessionLK = a

            Else
                ' On failure an empty list is stored instead of Nothing, so AvailableSessionLK
                ' filters an empty list rather than returning Nothing.
                SessionLK = New List(Of LKSessionViewModel)
            End If
            RaisePropertyChanged("AvailableSessionLK")
            RaisePropertyChanged("SessionID_DisplayName")
        End If
        ' The completion hook runs on every call, including calls that skip the load. The result
        ' is always True, which GetItemAsync stores in LookupsLoaded.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

End Class
