' Exposes the service type record's fields to a data-bound view: each field is a value property
' with companion _Label, _Visible and _ToolTip properties, and some also have _Formatted or
' _IsChecked. Every value getter reads from ItemModel when one is loaded and otherwise from
' LKServiceTypeViewModel through GetValue. Every setter writes only into ItemModel through
' ChangePropertyValue and then passes the prior value to PropertyModified. Labels, tooltips,
' visibility and formatted text first ask a user-level hook (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility, UserGetFormattedValue) and fall back to XperiosLanguage strings or
' built-in rules. Setters also raise notifications for the derived companion properties, so bound
' controls re-read them after a change.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class ServiceTypeViewModel

#Region "Label Table"

    ''' <summary>
    ''' Label text comes from UserGetLabelDsc when that call returns True, and _s then holds
    ''' whatever the call left in it. On False, _s is replaced by the XperiosLanguage string keyed
    ''' by the field name, with the English text as the default. Every _Label property below
    ''' resolves its text in this same order.
    ''' </summary>
    Public ReadOnly Property Department_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("Department", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' The checked state is not stored anywhere; it is Department.HasValue, so there is no separate
    ''' flag to keep in sync. Checking assigns a default department and unchecking clears
    ''' Department.
    ''' </summary>
    Public Property Department_IsChecked As Boolean
        Get
            Return Me.Department.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' _b captures HasValue before any change, so PropertyModified receives the prior
            ' checked state rather than the new one.
            Dim _b As Boolean
            _b = Me.Department.HasValue
            If value = False Then
                Me.Department = Nothing
            Else
                ' With no available departments nothing is assigned and the user only gets a
                ' message, so Department keeps its current value. The message appears every time
                ' the box is ticked while the list is empty.
                If AvailableDepartmentLK.Count = 0 Then
                    Me.DisplayMessage("Select " & Department_Label, "No 'Departments' found. Please close this form and define at least one 'Department' in order to select this option")
                Else
                    ' The first entry of AvailableDepartmentLK becomes the default choice. It is
                    ' assigned through Department_DepartmentLK rather than by writing Department
                    ' directly.
                    Department_DepartmentLK = AvailableDepartmentLK(0)
                    RaisePropertyChanged("Department_DepartmentLK")
                End If
            End If
            ' Raised even when nothing was assigned, so a bound checkbox re-reads the getter.
            ' After the empty-list message, with Department still Nothing, the box goes back to
            ' unchecked instead of staying ticked.
            RaisePropertyChanged("Department_IsChecked")
            RaisePropertyChanged("Department_Visible")
            ' Called on every set, even when the checked state ended up unchanged.
            PropertyModified("Department_IsChecked", _b, True)
        End Set
    End Property

    ''' <summary>
    ''' The user code rule is resolved first: Hide and Show are final, and Notspecified falls
    ''' through to the built-in rule. Here the built-in rule hides an unset Department only in View
    ''' mode, so it takes no room on a read-only form but stays available in other modes.
    ''' </summary>
    Public ReadOnly Property Department_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Department")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.Department Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                ' Reached only for enum values other than Hide, Show and Notspecified, and such
                ' values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Uses the UserDefinedToolTip text unless it comes back empty. VB's = treats Nothing as equal
    ''' to "", so a Nothing result also falls back to the XperiosLanguage entry keyed
    ''' "Department_ToolTip". All _ToolTip properties below work the same way.
    ''' </summary>
    Public ReadOnly Property Department_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("Department")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("Department_ToolTip", "Enter Department")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' Values are read in this order: False in design mode, then the loaded ItemModel, then the
    ''' same-named column of the lookup view model. When neither model exists, the result is False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public Property DirectPurchase As Boolean
        Get
            If IsDesignMode Then Return False
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DirectPurchase
            End If
            ' LKServiceTypeViewModel is consulted only when ItemModel is Nothing, so a loaded
            ' ItemModel always wins when both exist.
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("DirectPurchase")
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Writes go only to ItemModel. When only LKServiceTypeViewModel is present, the
            ' assignment is silently dropped and the getter keeps returning the lookup value.
            If Not Me.ItemModel Is Nothing Then
                Dim _b As Boolean = Me.ItemModel.DirectPurchase
                ' ChangePropertyValue receives the model property, the new value and the field
                ' name. The property-changed notification is raised only when it returns True.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.DirectPurchase, value, "DirectPurchase") Then RaisePropertyChanged("DirectPurchase")
                ' PropertyModified runs even when ChangePropertyValue returned False, and it
                ' carries the value read before the write.
                PropertyModified("DirectPurchase", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DirectPurchase_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("DirectPurchase", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this returns True in every mode, View included. There is no empty-value
    ''' test for this Boolean field.
    ''' </summary>
    Public ReadOnly Property DirectPurchase_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DirectPurchase")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property DirectPurchase_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("DirectPurchase")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("DirectPurchase_ToolTip", "Enter Direct Purchase")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to the EnquiryTelNo column of tblServiceType with a
    ''' 30-character limit. The setter itself does not check the length.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public Property EnquiryTelNo As String
        Get
            If IsDesignMode Then Return "(EnquiryTelNo Value)"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.EnquiryTelNo
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("EnquiryTelNo")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored outright, so this string can be set to "" but never
            ' cleared to Nothing through the property. A binding that pushes Nothing leaves the
            ' old text in place.
            If value Is Nothing Then Exit Property
            If Not Me.ItemModel Is Nothing Then
                Dim _b As String = Me.ItemModel.EnquiryTelNo
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then RaisePropertyChanged("EnquiryTelNo")
                PropertyModified("EnquiryTelNo", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EnquiryTelNo_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("EnquiryTelNo", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return _s
        End Get
    End Property

    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("EnquiryTelNo")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: in View mode, with EnquiryTelNo either Nothing or "", the
                        ' comparison with "" is True in VB in both cases, so the field is hidden.
                        ' A value of "0" keeps it visible.
                        If Me.EnquiryTelNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property EnquiryTelNo_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("EnquiryTelNo")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("EnquiryTelNo_ToolTip", "Enter Enquiry Tel No")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' Reads values in the same order as EnquiryTelNo and also ignores Nothing in its setter, with
    ''' a 128-character column limit.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public Property FromEmail As String
        Get
            If IsDesignMode Then Return "(FromEmail Value)"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.FromEmail
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("FromEmail")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If Not Me.ItemModel Is Nothing Then
                Dim _b As String = Me.ItemModel.FromEmail
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.FromEmail, value, "FromEmail") Then RaisePropertyChanged("FromEmail")
                PropertyModified("FromEmail", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("FromEmail", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return _s
        End Get
    End Property

    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("FromEmail")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Uses the same empty test as EnquiryTelNo: a Nothing or "" address hides
                        ' the field, but only in View mode.
                        If Me.FromEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property FromEmail_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("FromEmail")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("FromEmail_ToolTip", "Enter From Email")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' As a Boolean field it has no Nothing guard in the setter, and both the design-mode value and
    ''' the final fallback are False.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public Property IncludeTimeInOfferEmails As Boolean
        Get
            If IsDesignMode Then Return False
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.IncludeTimeInOfferEmails
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("IncludeTimeInOfferEmails")
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            If Not Me.ItemModel Is Nothing Then
                Dim _b As Boolean = Me.ItemModel.IncludeTimeInOfferEmails
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.IncludeTimeInOfferEmails, value, "IncludeTimeInOfferEmails") Then RaisePropertyChanged("IncludeTimeInOfferEmails")
                PropertyModified("IncludeTimeInOfferEmails", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IncludeTimeInOfferEmails_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("IncludeTimeInOfferEmails", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the field is shown in every mode.
    ''' </summary>
    Public ReadOnly Property IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("IncludeTimeInOfferEmails")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property IncludeTimeInOfferEmails_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("IncludeTimeInOfferEmails")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails_ToolTip", "Enter Include Time In Offer Emails")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1. When neither model is present, Return Nothing converts to the Byte
    ''' default of 0.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public Property InviteNotificationFrequency As Byte
        Get
            If IsDesignMode Then Return 1
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.InviteNotificationFrequency
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Byte)("InviteNotificationFrequency")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Byte)
            ' Any Byte from 0 to 255 is passed to ChangePropertyValue; no range check is made
            ' here.
            If Not Me.ItemModel Is Nothing Then
                Dim _b As Byte = Me.ItemModel.InviteNotificationFrequency
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.InviteNotificationFrequency, value, "InviteNotificationFrequency") Then RaisePropertyChanged("InviteNotificationFrequency")
                PropertyModified("InviteNotificationFrequency", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InviteNotificationFrequency_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("InviteNotificationFrequency", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows the field in all modes, so a frequency of 0 is still displayed in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property InviteNotificationFrequency_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InviteNotificationFrequency")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property InviteNotificationFrequency_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("InviteNotificationFrequency")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("InviteNotificationFrequency_ToolTip", "Enter Invite Notification Frequency")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' A 4000-character text column whose setter, like the other string setters, ignores Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public Property InviteOpenPeriodText As String
        Get
            If IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.InviteOpenPeriodText
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("InviteOpenPeriodText")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If Not Me.ItemModel Is Nothing Then
                Dim _b As String = Me.ItemModel.InviteOpenPeriodText
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.InviteOpenPeriodText, value, "InviteOpenPeriodText") Then RaisePropertyChanged("InviteOpenPeriodText")
                PropertyModified("InviteOpenPeriodText", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InviteOpenPeriodText_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("InviteOpenPeriodText", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return _s
        End Get
    End Property

    Public ReadOnly Property InviteOpenPeriodText_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InviteOpenPeriodText")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when the text is Nothing or "", as with the other
                        ' string fields.
                        If Me.InviteOpenPeriodText = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property InviteOpenPeriodText_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("InviteOpenPeriodText")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("InviteOpenPeriodText_ToolTip", "Enter Invite Open Period Text")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' The formatted text comes from UserGetFormattedValue when that call returns True; otherwise
    ''' the one-letter code is mapped to a word. Example: "T" gives "Termly", "Y" gives "Yearly",
    ''' and any other code, such as "M", gives "".
    ''' </summary>
    Public ReadOnly Property InvoiceFrequency_Formatted As String
        Get
            Dim _s As String = ""
            If Me.UserGetFormattedValue("InvoiceFrequency", _s) = False Then
                ' Returns "" early for a missing code. The Case Else branch below would also
                ' produce "" for Nothing.
                If Me.InvoiceFrequency Is Nothing Then Return ""
                Select Case Me.InvoiceFrequency
                    Case "T"
                        _s = "Termly"
                    Case "Y"
                        _s = "Yearly"
                    Case Else
                        _s = ""
                End Select
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' The trailing comment lists the two offered codes, Termly and Yearly, which _Formatted maps
    ''' from "T" and "Y".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)> '--- Termly|Yearly|
    Public Property InvoiceFrequency As String
        Get
            If IsDesignMode Then Return "T"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.InvoiceFrequency
            End If
            ' With no ItemModel, the code comes from the lookup view model, so _Formatted can
            ' still show a word while the setter ignores edits.
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("InvoiceFrequency")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If Not Me.ItemModel Is Nothing Then
                Dim _b As String = Me.ItemModel.InvoiceFrequency
                ' InvoiceFrequency_Formatted is derived from this code, so both names are raised
                ' together, and only when ChangePropertyValue reports a change.
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.InvoiceFrequency, value, "InvoiceFrequency") Then
                    RaisePropertyChanged("InvoiceFrequency")
                    RaisePropertyChanged("InvoiceFrequency_Formatted")
                End If
                PropertyModified("InvoiceFrequency", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceFrequency_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("InvoiceFrequency", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return _s
        End Get
    End Property

    Public ReadOnly Property InvoiceFrequency_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceFrequency")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An empty or Nothing code hides the field in View mode.
                        If Me.InvoiceFrequency = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls visibility of the single Termly option, keyed "InvoiceFrequency_Termly" in the user
    ''' code rules. With no rule it is always shown, whatever the mode or current value.
    ''' </summary>
    Public ReadOnly Property InvoiceFrequency_Termly_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceFrequency_Termly")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Works the same as the Termly option, keyed "InvoiceFrequency_Yearly".
    ''' </summary>
    Public ReadOnly Property InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceFrequency_Yearly")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property InvoiceFrequency_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("InvoiceFrequency")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("InvoiceFrequency_ToolTip", "Enter Invoice Frequency")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' With no user format, a Nothing date returns "". Any other date is written as a two-digit
    ''' day, abbreviated month name and two-digit year, with month names taken from the current
    ''' thread's UI culture.
    ''' </summary>
    Public ReadOnly Property InvoiceFrom_Formatted As String
        Get
            Dim _s As String = ""
            If Me.UserGetFormattedValue("InvoiceFrom", _s) = False Then
                If Me.InvoiceFrom Is Nothing Then Return ""
                _s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceFrom)
            End If
            Return _s
        End Get
    End Property

    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public Property InvoiceFrom As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            If Not Me.ItemModel Is Nothing Then
                If Me.ItemModel.InvoiceFrom Is Nothing Then Return Nothing
                Return Me.ItemModel.InvoiceFrom
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Date?)("InvoiceFrom")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            ' Unlike the string setters, there is no Nothing guard here, so assigning Nothing
            ' clears the date. InvoiceFrom_IsChecked relies on this to uncheck.
            If Not Me.ItemModel Is Nothing Then
                Dim _b As Date? = Me.ItemModel.InvoiceFrom
                ' InvoiceFrom_Visible is raised with the value because its View-mode rule depends
                ' on whether a date is set.
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.InvoiceFrom, value, "InvoiceFrom") Then
                    RaisePropertyChanged("InvoiceFrom")
                    RaisePropertyChanged("InvoiceFrom_Formatted")
                    RaisePropertyChanged("InvoiceFrom_Visible")
                End If
                PropertyModified("InvoiceFrom", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceFrom_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("InvoiceFrom", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' The checked state is InvoiceFrom.HasValue. Ticking stores today's date with the time part
    ''' removed, and unticking assigns Nothing; both go through the InvoiceFrom setter, which raises
    ''' its own value notifications. Unlike the lookup-backed checkboxes, ticking always supplies a
    ''' value and never shows a message.
    ''' </summary>
    Public Property InvoiceFrom_IsChecked As Boolean
        Get
            Return Me.InvoiceFrom.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim _b As Boolean
            _b = Me.InvoiceFrom.HasValue
            If value = False Then
                Me.InvoiceFrom = Nothing
            Else
                Me.InvoiceFrom = Date.Now.Date
            End If
            RaisePropertyChanged("InvoiceFrom_IsChecked")
            RaisePropertyChanged("InvoiceFrom_Visible")
            ' Recorded with the prior HasValue, even when ItemModel was absent and nothing was
            ' written.
            PropertyModified("InvoiceFrom_IsChecked", _b, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceFrom_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceFrom")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when no date is set.
                        If Me.InvoiceFrom Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property InvoiceFrom_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("InvoiceFrom")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("InvoiceFrom_ToolTip", "Enter Invoice From")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid, so it has no empty state. The setter also raises
    ''' LedgerCode_LedgerCodeLK so that a bound lookup selection follows the new code.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.LedgerCode
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Guid)("LedgerCode")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim _b As Guid = Me.ItemModel.LedgerCode
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                PropertyModified("LedgerCode", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("LedgerCode", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return _s
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("LedgerCode")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field is shown in every mode.
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("LedgerCode")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            End If
            Return _s
        End Get
    End Property

#End Region

#Region "Pick List Code"

    ''' <summary>
    ''' A nullable Guid, so Nothing is a valid assignment that clears the manager. The getter passes
    ''' a Nothing model value straight back.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public Property Manager As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not Me.ItemModel Is Nothing Then
                If Me.ItemModel.Manager Is Nothing Then Return Nothing
                Return Me.ItemModel.Manager
            End If
            If Not Me.LKServiceTypeViewModel Is Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Guid?)("Manager")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim _b As Guid? = Me.ItemModel.Manager
                ' On a change, the setter also raises Manager_Visible, whose View-mode rule
                ' depends on Manager being set, and Manager_ManagerLK for the bound lookup.
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Manager, value, "Manager") Then
                    RaisePropertyChanged("Manager")
                    RaisePropertyChanged("Manager_Visible")
                    RaisePropertyChanged("Manager_ManagerLK")
                End If
                PropertyModified("Manager", _b, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Manager_Label As String
        Get
            Dim _s As String = ""
            If Me.UserGetLabelDsc("Manager", _s) = False Then
                _s = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return _s
        End Get
    End Property

    ''' <summary>
    ''' Works like Department_IsChecked but takes its default from AvailableUserLK and assigns it
    ''' through Manager_UserLK. With an empty user list, only the message is shown and Manager is
    ''' left as it was.
    ''' </summary>
    Public Property Manager_IsChecked As Boolean
        Get
            Return Me.Manager.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim _b As Boolean
            _b = Me.Manager.HasValue
            If value = False Then
                Me.Manager = Nothing
            Else
                If AvailableUserLK.Count = 0 Then
                    ' The first message argument is built from Manager_Label, so a user-defined
                    ' label also appears in it.
                    Me.DisplayMessage("Select " & Manager_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
                Else
                    Manager_UserLK = AvailableUserLK(0)
                    RaisePropertyChanged("Manager_UserLK")
                End If
            End If
            RaisePropertyChanged("Manager_IsChecked")
            RaisePropertyChanged("Manager_Visible")
            PropertyModified("Manager_IsChecked", _b, True)
        End Set
    End Property

    ''' <summary>
    ''' View mode hides the field when no manager is set; in other modes it is always shown under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Manager_Visible As Boolean
        Get
            Dim _Code As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Manager")
            Select Case _Code
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.Manager Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the "Manager_ToolTip" language entry when the user-defined tooltip is empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Manager_ToolTip As String
        Get
            Dim _s As String = Me.UserDefinedToolTip("Manager")
            If _s = "" Then
                _s = XperiosLanguage.GetLanguageString("Manager_ToolTip", "Enter Manager")
            End If
            Return _s
        End Get
    End Property

#End Region
End Class
