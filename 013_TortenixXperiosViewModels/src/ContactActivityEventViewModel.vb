' Presents one contact activity event record to a data-bound UI by wrapping a
' ContactActivityEventModel held in the base list-item view model. Each field has a value property
' plus label, visibility and tooltip companions. User-code hooks are consulted first, and language
' strings or built-in rules act as the fallback. Setters write through to the model and then mark
' the model, this item and, when attached, the parent collection as modified. GetItemAsync fetches
' the record by ID through a proxy, and SaveDataAsync sends it back between user-code hooks. The
' single-letter event type code is also mapped to a display name, an icon, a colour and a sort
' rank.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading

''' <summary>
''' Item view model for a single record in a ContactActivityEventViewModelCollection; it declares no
''' fields of its own, and every field property reads and writes the wrapped model.
''' </summary>
Public Class ContactActivityEventViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Standard column list property pattern for standard types(not for Enum or Boolean Types or GUID types)"


#Region "Standard column list property pattern for standard types(not for Enum or Boolean Types or GUID types)"
    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. It is Nothing for an item built without
    ''' a collection, which RootViewModel and GetItemAsync both check for; the setters reach it only
    ''' when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ContactActivityEventViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Typed access to ItemModelBase. While it is Nothing, every field getter returns the type's
    ''' default and every setter does nothing, so a view model created without a record stays inert
    ''' until GetItemAsync assigns one.
    ''' </summary>
    Public Property ItemModel As ContactActivityEventModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ContactActivityEventModel)
            ItemModelBase = value
        End Set
    End Property


#Region "AdditionalInfo"
    ''' <summary>
    ''' Additional Info
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "AdditionalInfo", MaxLength:=10000)>
    Public Property AdditionalInfo As String
        Get
            ' In the designer no record exists, so a fixed placeholder is shown instead of
            ' touching the model.
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInfo Value)"
            Else
                ' Without a loaded record the field reads as Nothing, which the visibility check
                ' below treats as empty.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.AdditionalInfo
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then 'only set if there is a not null value being passed in
                ' Without a record the assignment is dropped silently: no flags change and nothing
                ' is raised.
                If ItemModel IsNot Nothing Then
                    ' The previous value is captured before the write so PropertyModified can be
                    ' given what the field held beforehand.
                    Dim CurrentValue = ItemModel.AdditionalInfo
                    ' Change notification is raised only when ChangePropertyValue returns True;
                    ' the bookkeeping on the following lines runs either way, so assigning the
                    ' same value still marks the record modified.
                    If ChangePropertyValue(ItemModel.AdditionalInfo, value, "AdditionalInfo") Then RaisePropertyChanged()
                    ItemModel.MarkAsModified()
                    ' Only an item attached to its collection propagates the dirty state upward; a
                    ' detached item marks just itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    ' Reported last, after the model, this item and the collection are all
                    ' flagged, passing the old value captured above.
                    PropertyModified("AdditionalInfo", CurrentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AdditionalInfo_Label As String
        Get
            Dim LabelDsc = ""
            ' A label that UserGetLabelDsc supplies into LabelDsc wins; otherwise the language
            ' string keyed by the field name is used, with the English text as its fallback.
            If Not UserGetLabelDsc("AdditionalInfo", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AdditionalInfo", "Additional Info")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInfo_Visible As Boolean
        Get
            ' User code can force the field hidden or shown; only when it leaves the choice open
            ' do the built-in rules apply, and any other result hides it.
            Select Case UserCodeCheckVisibility("AdditionalInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In form view an empty field is hidden; in every other view it is shown.
                    ' Because Visual Basic compares Nothing as equal to an empty string, a Nothing
                    ' value, as when no record is loaded, also hides it.
                    If ViewMode = ViewModeEnum.Form Then
                        If (AdditionalInfo = "") Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AdditionalInfo_ToolTip As String
        Get
            ' A user-defined tooltip is used unless it comes back empty (or Nothing, which
            ' compares equal to empty), in which case the language string keyed by the field name
            ' plus _ToolTip is used.
            Dim ToolTipDsc = UserDefinedToolTip("AdditionalInfo")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("AdditionalInfo_ToolTip", "Enter Additional Info")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#Region "ContactActivityEvent"
    ''' <summary>
    ''' Contact Activity Event
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "ContactActivityEvent")>
    Public Property ContactActivityEvent As Guid
        Get
            ' Design-mode placeholder, as for the string fields, so no model is touched in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ContactActivityEvent
            End If
        End Get
        Set(value As Guid)
            ' Guid is a value type, so unlike the string setters there is no null guard; only a
            ' missing record blocks the write.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ContactActivityEvent
                ' As in the other setters, only a reported change raises notification, while the
                ' modified flags below are set regardless.
                If ChangePropertyValue(ItemModel.ContactActivityEvent, value, "ContactActivityEvent") Then RaisePropertyChanged()
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactActivityEvent", CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactActivityEvent_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc("ContactActivityEvent", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ContactActivityEvent", "Contact Activity Event")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactActivityEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the string fields there is no empty-value rule here: unless user code
                ' hides it, the field is always shown, in form view too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ContactActivityEvent_ToolTip As String
        Get
            ' Same tooltip fallback as the other fields, keyed ContactActivityEvent_ToolTip.
            Dim ToolTipDsc = UserDefinedToolTip("ContactActivityEvent")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("ContactActivityEvent_ToolTip", "Enter Contact Activity Event")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#Region "ContactActivityItem"
    ''' <summary>
    ''' Contact Activity Item
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "ContactActivityItem")>
    Public Property ContactActivityItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ContactActivityItem
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ContactActivityItem
                ' A change also notifies ContactActivityItem_ContactActivityItemLK so anything
                ' bound to that name refreshes together with the key.
                If ChangePropertyValue(ItemModel.ContactActivityItem, value, "ContactActivityItem") Then
                    RaisePropertyChanged()
                    RaisePropertyChanged("ContactActivityItem_ContactActivityItemLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactActivityItem", CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactActivityItem_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc("ContactActivityItem", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown by default in all views, with no empty-value check.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ContactActivityItem_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("ContactActivityItem")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("ContactActivityItem_ToolTip", "Enter Contact Activity Item")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#Region "DeviceType"
    ''' <summary>
    ''' Device Type
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "DeviceType", MaxLength:=255)>
    Public Property DeviceType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DeviceType Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.DeviceType
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then 'only set if there is a not null value being passed in
                ' Same write pattern as AdditionalInfo: Nothing is ignored, a missing record drops
                ' the write, and the dirty flags follow.
                If ItemModel IsNot Nothing Then
                    Dim CurrentValue = ItemModel.DeviceType
                    If ChangePropertyValue(ItemModel.DeviceType, value, "DeviceType") Then RaisePropertyChanged()
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("DeviceType", CurrentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DeviceType_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc("DeviceType", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("DeviceType", "Device Type")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DeviceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DeviceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' An empty or Nothing device type hides the field in form view only.
                        If (DeviceType = "") Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property DeviceType_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("DeviceType")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("DeviceType_ToolTip", "Enter Device Type")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#Region "Email"
    ''' <summary>
    ''' Email
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.Email
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then 'only set if there is a not null value being passed in
                If ItemModel IsNot Nothing Then
                    Dim CurrentValue = ItemModel.Email
                    ' Notification only on an actual change; the flags below are set on every
                    ' non-Nothing assignment while a record is loaded.
                    If ChangePropertyValue(ItemModel.Email, value, "Email") Then RaisePropertyChanged()
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Email", CurrentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc("Email", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view with Email = "" the field is hidden; with any
                        ' text, even a single space, it is shown, since " " does not equal "".
                        If (Email = "") Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("Email")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#Region "EventDateTime"
    ''' <summary>
    ''' Display text for EventDateTime. User code may supply the whole string; otherwise it is a
    ''' two-digit day, the abbreviated month name and a two-digit year joined with hyphens.
    ''' </summary>
    Public ReadOnly Property EventDateTime_Formatted As String
        Get
            Dim TruncString As String = ""
            If UserGetFormattedValue("EventDateTime", TruncString) Then Return TruncString
            ' The format uses CurrentUICulture rather than CurrentCulture, so month names follow
            ' the UI language; without a record EventDateTime is Date.MinValue and formats as that
            ' date.
            Return CStr(String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime))
        End Get
    End Property
    ''' <summary>
    ''' Event Date Time
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "EventDateTime")>
    Public Property EventDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returning Nothing from a Date getter yields Date.MinValue, which the visibility
                ' check below treats as an unset date.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.EventDateTime
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.EventDateTime
                ' The formatted text depends on this value, so both names are raised together on a
                ' change.
                If ChangePropertyValue(ItemModel.EventDateTime, value, "EventDateTime") Then
                    RaisePropertyChanged()
                    RaisePropertyChanged("EventDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("EventDateTime", CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property EventDateTime_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc("EventDateTime", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property EventDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' In form view a date equal to Date.MinValue, including the no-record
                        ' case, hides the field.
                        If (EventDateTime = Date.MinValue) Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property EventDateTime_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("EventDateTime")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("EventDateTime_ToolTip", "Enter Event Date Time")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#Region "EventType"


    ''' <summary>
    ''' Display name for the single-letter event code. A user-code override is checked first;
    ''' Nothing gives an empty string, each listed letter maps to its name, and any other letter
    ''' falls through. For example, "W" gives "Deferred" while "Q" gives "".
    ''' </summary>
    Public ReadOnly Property EventType_Formatted As String
        Get
            Dim TruncString As String = ""
            If UserGetFormattedValue("EventType", TruncString) Then Return TruncString
            If EventType Is Nothing Then Return ""
            Select Case EventType
                Case "B" : Return "Bounce"
                Case "C" : Return "Click"
                Case "D" : Return "Delivered"
                Case "G" : Return "GroupUnsubscribed"
                Case "O" : Return "Open"
                Case "P" : Return "Processed"
                Case "S" : Return "Spam Report"
                Case "U" : Return "Unsubscribed"

                Case "W" : Return "Deferred"
                Case "X" : Return "Dropped"
                Case "Z" : Return "Unknown"

            End Select
            ' Reached for any code not listed above.
            Return ""
        End Get
    End Property


#Region "EventType"
    ''' <summary>
    ''' Event Type
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "EventType", MaxLength:=1)>
    Public Property EventType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' A listed code is used in the designer so the formatted name resolves to "Bounce"
                ' rather than an empty string.
                Return "B"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.EventType
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then 'only set if there is a not null value being passed in
                If ItemModel IsNot Nothing Then
                    Dim CurrentValue = ItemModel.EventType
                    ' The formatted name is derived from this code, so a change raises both names.
                    If ChangePropertyValue(ItemModel.EventType, value, "EventType") Then
                        RaisePropertyChanged()
                        RaisePropertyChanged("EventType_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("EventType", CurrentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property EventType_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc("EventType", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("EventType", "Event Type")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property EventType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' An empty or Nothing code hides the field in form view.
                        If (EventType = "") Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Each display name of the event code has its own visibility, keyed "EventType_" plus that
    ''' name with spaces removed (SpamReport for "Spam Report"). Unless user code hides it, each is
    ''' always shown, with no view-mode rule.
    ''' </summary>
    Public ReadOnly Property EventType_Bounce_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Bounce")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_Click_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Click")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_Delivered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Delivered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_GroupUnsubscribed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_GroupUnsubscribed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_Open_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Open")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_Processed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Processed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_SpamReport_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_SpamReport")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_Unsubscribed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Unsubscribed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Deferred is the display name for code "W" in EventType_Formatted; it follows the same
    ''' shown-by-default rule.
    ''' </summary>
    Public ReadOnly Property EventType_Deferred_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Deferred")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType_Dropped_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Dropped")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unknown is the display name for code "Z"; same shown-by-default rule.
    ''' </summary>
    Public ReadOnly Property EventType_Unknown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType_Unknown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property EventType_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("EventType")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("EventType_ToolTip", "Enter Event Type")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#Region "IPAddress"
    ''' <summary>
    ''' IPAddress
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "IPAddress", MaxLength:=50)>
    Public Property IPAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(IPAddress Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.IPAddress
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then 'only set if there is a not null value being passed in
                If ItemModel IsNot Nothing Then
                    Dim CurrentValue = ItemModel.IPAddress
                    ' Same write pattern as the other string fields.
                    If ChangePropertyValue(ItemModel.IPAddress, value, "IPAddress") Then RaisePropertyChanged()
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("IPAddress", CurrentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property IPAddress_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc("IPAddress", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("IPAddress", "IPAddress")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IPAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IPAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Empty or Nothing hides the field in form view only.
                        If (IPAddress = "") Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property IPAddress_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("IPAddress")
            If ToolTipDsc = "" Then ToolTipDsc = XperiosLanguage.GetLanguageString("IPAddress_ToolTip", "Enter IPAddress")
            Return ToolTipDsc
        End Get
    End Property

#End Region


#End Region
#End Region

#Region "Clone View Model Code start"
    ''' <summary>
    ''' The root is taken from the parent collection; an item without a collection has no root and
    ''' returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Order matters: the parent, parent view model, record, lookup view model and flags are all
    ''' assigned before InitialiseViewModel runs, so initialisation sees the complete state.
    ''' </summary>
    Public Sub New(ParentCollection As ContactActivityEventViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a collection-less item be built, leaving ParentViewModel
        ' Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' An attached item registers itself in the collection's VmList, so Attach must only be
        ' True when a collection is passed; a detached item is not listed there.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "ContactActivityEvents"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Icon name for the event code: the four codes C, D, O and P get "Tick", and every other
    ''' value, including codes not listed here and Nothing, ends at "Query".
    ''' </summary>
    Public ReadOnly Property EventTypeIconPath As String
        Get
            Select Case EventType
                Case "B" : Return "Query"
                Case "C" : Return "Tick"
                Case "D" : Return "Tick"
                Case "G" : Return "Query"
                Case "O" : Return "Tick"
                Case "P" : Return "Tick"
                Case "S" : Return "Query"
                Case "U" : Return "Query"
                Case "X" : Return "Query"
                Case "Z" : Return "Query"
            End Select
            Return "Query"
        End Get
    End Property
    ''' <summary>
    ''' Colour pairs with the icon: the same four codes that get "Tick" use BackgroundContrast1, and
    ''' everything else uses BackgroundContrast3.
    ''' </summary>
    Public ReadOnly Property EventTypeIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            Select Case EventType
                Case "C", "D", "O", "P"
                    Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
            End Select
            Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3
        End Get
    End Property
    ''' <summary>
    ''' Sort rank for event codes, lowest first: U, S and G rank 1 to 3 ahead of C, O and D, and
    ''' then B, X, W and P, with "Z" at 11. Any other value, including Nothing or an empty code,
    ''' ranks 12 and sorts last.
    ''' </summary>
    Public ReadOnly Property EventTypeOrder As Integer
        Get
            Select Case EventType
                Case "U" : Return 1 'Unsubscribed
                Case "S" : Return 2 'Spam
                Case "G" : Return 3 'Group Unsub
                Case "C" : Return 4 'Clicked
                Case "O" : Return 5 'Open
                Case "D" : Return 6 'Delivered
                Case "B" : Return 7 'Bounced
                Case "X" : Return 8 'Dropped
                Case "W" : Return 9 'Deferred
                Case "P" : Return 10 'Processed
                Case "Z" : Return 11 'Unknown

                Case Else : Return 12
            End Select
        End Get
    End Property
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' Loads only when needed: if a record is already held it returns a new reply without
        ' calling the server.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext

        ' No record is held, so this loads by the lookup row's ID with dependants mask 0.
        Return Await GetItemAsync(0)

    End Function


    ''' <summary>
    ''' A mask left at Nothing arrives as 0, since Nothing converts to an Integer's default.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        ' Reloads by the ID of this item's record, or of its lookup row while no record is held.
        Return Await GetItemAsync(If(ItemModel?.ContactActivityEvent, If(LKViewModel?.ID, Guid.Empty)), IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' ID of item to be loaded
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        ' Stored first, so it is already set when UpdateRequiredAsync and the hooks below run.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new reply is returned and the current record is left as it
        ' is.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded here only for an item with no parent collection; an item in a
        ' collection skips this step.
        If ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()

        ' A new proxy is created for each fetch, using the base's UseMaster setting.
        Dim ModelReply = Await New ContactActivityEventProxy(UseMaster, False).GetContactActivityEventModelAsync(ID)
        ' A failed reply is passed through unchanged, and the current record stays in place.
        If (ModelReply.Success) Then
            ' A successful call that returns no record is turned into a failure with a not-found
            ' error naming the ID, and the current record is kept.
            If ModelReply.Model Is Nothing Then
                ModelReply.ResultInformation = ""
                ModelReply.Success = False
                ModelReply.ErrorContext = New ErrorContext($"ContactActivityEvent with ID {ID} not found", "", "")
                Return ModelReply.ToServerReplyContext()
            End If
            ' The record is set before linked tables and the after-load hook run, so both work on
            ' the newly fetched model.
            ItemModel = ModelReply.Model

            ' The replies from loading linked tables and from AfterGetItemAsync are not inspected;
            ' the reply returned is always the fetch reply.
            Dim LoadLinksReply = Await LoadLinkedTablesAsync()

            Dim ModifiedByLoadReply = Await AfterGetItemAsync()
            ' Cleared last, after the hooks have run, so the freshly loaded record starts
            ' unmodified even if assigning it or the hooks set the flag.
            Modified = False
        End If
        Return ModelReply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a new reply straight away without loading anything.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Override of the hook that GetItemAsync calls after fetching; it loads nothing and returns a
    ''' new reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Save runs in three steps: before-update user code, the proxy update of the whole model, then
    ''' after-update user code. The first failing step's reply is returned, and later steps are
    ''' skipped.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext

        Reply = Await BeforeUpdateUserCodeAsync()
        If Not Reply.Success Then Return Reply

        Reply = Await New ContactActivityEventProxy(UseMaster, False).UpdateContactActivityEventModelAsync(ItemModel)
        If Not Reply.Success Then Return Reply

        Reply = Await AfterUpdateUserCodeAsync()
        ' Modified is cleared only when the after-update hook also succeeds, so a failing hook
        ' leaves the item marked modified even though the server update already went through.
        If Reply.Success Then
            Modified = False
        End If
        Return Reply

    End Function


    ''' <summary>
    ''' Nothing is loaded; the flag is set and True returned, which GetItemAsync also stores into
    ''' LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
