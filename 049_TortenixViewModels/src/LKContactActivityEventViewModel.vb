' Wraps one contact activity event model for display. Each field of the model is exposed as a
' value property, a _Label property and a _Visible property, and EventDateTime also gets a
' _Formatted text. Value properties read straight through LKContactActivityEventModel and return
' fixed placeholders in design mode or when no model is set, so a view can bind before data
' exists. Labels, visibility and formatting first ask base-class user hooks keyed by the field
' name, then fall back to language strings or built-in defaults. GetItem loads a model through the
' data proxy and replaces the held model only when the lookup succeeds.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Public Class LKContactActivityEventViewModel
    Inherits LKBaseViewModel
    Implements ILKContactActivityEventViewModel

    ''' <summary>
    ''' Holds the loaded model. The value properties read from it on every access rather than
    ''' caching, so setting it to Nothing makes them return placeholders again.
    ''' </summary>
    Public Property LKContactActivityEventModel As LKContactActivityEventModel Implements ILKContactActivityEventViewModel.LKContactActivityEventModel

    Public Overrides ReadOnly Property ID As Guid 
        get 
            ' Design mode is tested first, so the designer gets a placeholder even when a model is
            ' set. OrElse also keeps a Nothing model from being dereferenced.
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactActivityEventModel.ID
            End If
        end get
    End Property

    Public ReadOnly Property ContactActivityEvent_Label As String
        Get
            Dim LabelDesc As String = ""
            ' The user hook is consulted first. Only when it returns False is the language lookup
            ' used, keyed by the field name with an English default as its second argument.
            If Not UserGetLabelDsc("ContactActivityEvent", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("ContactActivityEvent", "Contact Activity Event")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property ContactActivityEvent_Visible As Boolean
        Get
            ' Disabled hides the field and Visible shows it. For this field IfValue also shows it
            ' because no value check is made. Any other enum value falls through to the final
            ' Return False.
            Select Case UserCodeCheckVisibility("ContactActivityEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventType As String Implements ILKContactActivityEventViewModel.EventType
        get 
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                ' With no model this text is returned at runtime too. That makes EventType
                ' non-empty, so EventType_Visible under IfValue returns True.
                Return "(EventType Value)"
            Else
                Return LKContactActivityEventModel.EventType
            End If
        end get
    End Property

    Public ReadOnly Property EventType_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("EventType", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("EventType", "Event Type")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property EventType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    ' VB string comparison treats Nothing as equal to "", so a null EventType
                    ' coming from the model hides the field just as an empty one does.
                    If EventType = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventDateTime As Date Implements ILKContactActivityEventViewModel.EventDateTime
        get 
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                ' The string literal is converted to Date implicitly on return. The result is a
                ' real date, so EventDateTime_Visible counts it as a value.
                Return "01-Jan-2000"
            Else
                Return LKContactActivityEventModel.EventDateTime
            End If
        end get
    End Property

    Public ReadOnly Property EventDateTime_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user-supplied format wins. Otherwise the date is written as two-digit day,
            ' abbreviated month name and two-digit year in the current UI culture. For example,
            ' the placeholder date gives 01-Jan-00 under an English culture.
            If Not UserGetFormattedValue("EventDateTime", FormattedValue) Then
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime)
            End If
            Return FormattedValue        
        End Get
    End Property
    Public ReadOnly Property EventDateTime_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("EventDateTime", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("EventDateTime", "Event Date Time")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property EventDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    ' Nothing for a Date is its default value, year 1 at midnight. Only an unset
                    ' date hides the field, while any loaded date, including the design-time
                    ' placeholder, shows it.
                    If EventDateTime = Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Email As String Implements ILKContactActivityEventViewModel.Email
        get 
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKContactActivityEventModel.Email
            End If
        end get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("Email", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("Email", "Email")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    ' The same Nothing-or-empty rule as for EventType applies to the model's Email
                    ' text.
                    If Email = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInfo As String Implements ILKContactActivityEventViewModel.AdditionalInfo
        get 
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                Return "(AdditionalInfo Value)"
            Else
                Return LKContactActivityEventModel.AdditionalInfo
            End If
        end get
    End Property

    Public ReadOnly Property AdditionalInfo_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("AdditionalInfo", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("AdditionalInfo", "Additional Info")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property AdditionalInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    ' AdditionalInfo follows the same Nothing-or-empty rule, so a blank note hides
                    ' the field under IfValue.
                    If AdditionalInfo = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property IPAddress As String Implements ILKContactActivityEventViewModel.IPAddress
        get 
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                Return "(IPAddress Value)"
            Else
                Return LKContactActivityEventModel.IPAddress
            End If
        end get
    End Property

    Public ReadOnly Property IPAddress_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("IPAddress", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("IPAddress", "IPAddress")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property IPAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IPAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    ' IPAddress is compared as a plain string, so only Nothing or "" hides it; its
                    ' content is not checked.
                    If IPAddress = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DeviceType As String Implements ILKContactActivityEventViewModel.DeviceType
        get 
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                Return "(DeviceType Value)"
            Else
                Return LKContactActivityEventModel.DeviceType
            End If
        end get
    End Property

    Public ReadOnly Property DeviceType_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("DeviceType", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("DeviceType", "Device Type")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property DeviceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DeviceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    If DeviceType = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactActivityItem As Guid Implements ILKContactActivityEventViewModel.ContactActivityItem
        get 
            If Bootstrapper.isDesignMode OrElse LKContactActivityEventModel Is Nothing Then
                ' The same fixed Guid is returned as for ID when there is no model or the designer
                ' is running.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactActivityEventModel.ContactActivityItem
            End If
        End get
    End Property

    Public ReadOnly Property ContactActivityItem_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("ContactActivityItem", LabelDesc) Then
                LabelDesc = Language.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
                    ' As with ContactActivityEvent, IfValue shows the field without inspecting
                    ' ContactActivityItem, so its visibility never depends on whether an item is
                    ' linked.
                    Return True
            End Select
            Return False
        End Get
    End Property
Public Overrides ReadOnly Property AbbrvDsc As String
        Get            
            ' GetAbbrv is asked first. An empty result falls back to abbreviating DisplayName,
            ' which may itself fall back to EventType, so the abbreviation can end up derived from
            ' the event type text.
            Dim AbbvrValue = GetAbbrv()
            If AbbvrValue = "" Then AbbvrValue = CoreFunctions.GetAbbreviation(DisplayName)
            Return AbbvrValue
        End Get
    End Property

Public Overrides ReadOnly Property DisplayName As String
        Get            
            ' An empty GetDisplayName result is replaced by EventType. With no model that yields
            ' the placeholder "(EventType Value)" rather than an empty name.
            Dim DisplayNameValue = GetDisplayName()
            If DisplayNameValue = "" Then DisplayNameValue = EventType
            Return DisplayNameValue
        End Get
    End Property

    ''' <summary>
    ''' Fetches the event by ID and makes it the current model. On failure the proxy's reply is
    ''' converted and returned, and the held model is left unchanged. On success a new
    ''' ServerReplyContext is returned instead of the proxy's reply.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext) 
        ' A new proxy is created on each call, so nothing is kept between lookups.
        Dim DP As New DataProxy.ContactActivityEventProxy
        Dim RC = Await DP.ContactActivityEventLookupItemAsync(ID, False)
        If Not RC.Success Then
            Return RC.ToServerReplyContext
        End If
        ' After this assignment every value, visibility and display-name property reports the new
        ' item, because they all read the model on each access.
        LKContactActivityEventModel = RC.Model
        Return New ServerReplyContext
    End Function
End Class
