' Exposes read-only fields of the group member lookup record (GroupMemberID_GroupMemberLK) to the
' view. Each field gets a value getter, a label, and a visibility flag, and the date field also
' gets a formatted string. Every value getter reads through the lookup with the null-conditional
' operator, except in design mode, where it returns a fixed value first. Labels and the formatted
' date ask a user hook first, and fall back to a language string or a culture-aware format only
' when the hook declines. Visibility asks UserCodeCheckVisibility first; only Notspecified lets
' the class decide from ViewMode and whether the value is empty.
Imports Tortenix.Xperios.Core
Imports System.Threading

Partial Public Class GroupEquipmentOrderViewModel

    ''' <summary>
    ''' With no user override, the Term 5 invoice line is hidden only in Display mode when it has no
    ''' value; every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Visible As Boolean
        Get
            ' The user hook's answer wins outright for Hide and Show. Notspecified falls through
            ' to the built-in rule, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        ' The Is Nothing test is on the Guid? value getter. A missing lookup row
                        ' makes the ?. chain yield Nothing, so it hides the field here just as an
                        ' empty column does.
                        If Me.GroupMemberID_Term5InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads Term6InvoiceLineID through the lookup with ?., so no lookup row gives Nothing instead
    ''' of an exception. The Guid? return type carries that Nothing through to callers such as the
    ''' visibility rule below.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term6InvoiceLineID")> Public ReadOnly Property GroupMemberID_Term6InvoiceLineID As Guid?
        Get
            ' The design-mode check comes before any lookup access, so a designer surface never
            ' evaluates GroupMemberID_GroupMemberLK.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.Term6InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Label As String
        Get
            ' tmpL is passed by reference to the hook. Whatever the hook assigns is returned when
            ' the hook reports success.
            Dim tmpL As String = ""
            ' UserGetLabelDsc returns True when it has supplied a label. Only a False result runs
            ' the language lookup, which gets the column key and an English default.
            If Not UserGetLabelDsc("GroupMemberID_Term6InvoiceLineID", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Term 5 flag. Example: hook returns Notspecified, ViewMode is Display, and
    ''' Term6InvoiceLineID is Nothing, which gives False. The same data in any other view mode gives
    ''' True.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        ' Nullable comparison: Is Nothing is true both when the lookup row is
                        ' absent and when its Term6InvoiceLineID column holds no value.
                        If Me.GroupMemberID_Term6InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The declared type is the non-nullable Guid, while the ?. chain produces Guid?. The result is
    ''' converted on return, and the visibility rule for this field has no empty-value test.
    ''' </summary>
    <VSEditor("tblGroupMember", "VATCode")> Public ReadOnly Property GroupMemberID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_VATCode_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_VATCode", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable fields, VATCode with no user override is shown in every view mode,
    ''' Display included, whatever the value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Notspecified branch returns True whatever ViewMode holds, so only the
                    ' hook can hide this field.
                    Dim xxViewMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GroupDsc comes from the group table through the same lookup. The VSEditor attribute records
    ''' its source table, its column and an editor length limit of 100.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)> Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GroupDsc Value)"
            Return GroupMemberID_GroupMemberLK?.GroupDsc
        End Get
    End Property

    ''' <summary>
    ''' Label text for the group description. The hook may override it; otherwise the "GroupDsc"
    ''' language key is used, with "Group" as the default.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupDsc_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_GroupDsc", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return tmpL
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_GroupDsc_Visible As Boolean
        Get
            ' The hook is keyed by the property name "GroupMemberID_GroupDsc", not the column
            ' name. Renaming the property without changing this string would stop user overrides
            ' from matching.
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        ' Visual Basic string equality treats Nothing as equal to "". A missing
                        ' lookup row and a blank description therefore both hide the field in
                        ' Display mode.
                        If Me.GroupMemberID_GroupDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ServiceType is a Guid column of the group table. Like VATCode it is declared non-nullable,
    ''' and the Guid? from the ?. chain is converted on return.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")> Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ServiceType_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceType", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' With no user override, ServiceType is always visible; ViewMode does not change the outcome.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim xxViewMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Service type description, read through the lookup, with an editor length limit of 100.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)> Public ReadOnly Property GroupMemberID_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Return GroupMemberID_GroupMemberLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Label As String
        Get
            Dim tmpL As String = ""
            ' This label shares the default text "Service Type" with the ServiceType label but
            ' uses its own key, "ServiceTypeDsc". The two can therefore be translated or
            ' overridden independently.
            If Not UserGetLabelDsc("GroupMemberID_ServiceTypeDsc", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return tmpL
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        ' Example: Display mode with a description of Nothing compares equal to ""
                        ' and returns False. In any other mode the field is shown even when blank.
                        If Me.GroupMemberID_ServiceTypeDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ServiceTypeCategory is a Byte. In design mode it returns 1; otherwise the Byte? from the ?.
    ''' chain is converted to Byte on return.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")> Public ReadOnly Property GroupMemberID_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return GroupMemberID_GroupMemberLK?.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceTypeCategory", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' With no user override, the category flag is visible in every view mode, so a zero or default
    ''' value is still displayed.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim xxViewMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UseOfferProcess is a Boolean column of the service type table. In design mode the getter
    ''' returns False before touching the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")> Public ReadOnly Property GroupMemberID_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return GroupMemberID_GroupMemberLK?.UseOfferProcess
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_UseOfferProcess_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_UseOfferProcess", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Visibility does not depend on the Boolean's value. With no user override, True is returned
    ''' in every view mode, so a False value is still shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_UseOfferProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim xxViewMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' InvoiceFrequency has an editor length limit of one character in the VSEditor attribute. The
    ''' getter itself does not enforce that limit.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)> Public ReadOnly Property GroupMemberID_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InvoiceFrequency Value)"
            Return GroupMemberID_GroupMemberLK?.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InvoiceFrequency", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Display mode hides the invoice frequency when it is Nothing or "", since the string
    ''' comparison treats both alike. Other modes show it regardless.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_InvoiceFrequency = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DirectPurchase is another Boolean from the service type table, read through the lookup with
    ''' design mode short-circuiting first.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")> Public ReadOnly Property GroupMemberID_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return GroupMemberID_GroupMemberLK?.DirectPurchase
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_DirectPurchase_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_DirectPurchase", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' With no user override, always visible; only UserCodeCheckVisibility returning Hide, or an
    ''' unrecognised enum value, hides it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim xxViewMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' FirstName comes from the contact table through the same group member lookup, with an editor
    ''' length limit of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property GroupMemberID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return GroupMemberID_GroupMemberLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FirstName_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_FirstName", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' With no user override, Display mode hides a first name that is Nothing or empty. Example:
    ''' lookup absent, so the getter yields Nothing, the comparison with "" is True, and the result
    ''' is False.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LastName mirrors FirstName: same contact table, same length limit of 30, same design-mode
    ''' guard.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property GroupMemberID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return GroupMemberID_GroupMemberLK?.LastName
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LastName_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LastName", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Same empty-string rule as FirstName. The two flags are evaluated independently, so one name
    ''' part can be visible while the other is hidden.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' BlockAllCommunication is a contact Boolean, returned as False in design mode and otherwise
    ''' converted from the Boolean? the lookup chain produces.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return GroupMemberID_GroupMemberLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_BlockAllCommunication", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' With no user override, always visible, so both True and False values are displayed in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim xxViewMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom is a nullable Guid reference stored on the group member row. Nothing means
    ''' the lookup row is absent or the column is empty.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedFrom")> Public ReadOnly Property GroupMemberID_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.ProgressedFrom
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ProgressedFrom_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ProgressedFrom", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Display mode hides ProgressedFrom only when it is Nothing; edit-style modes always show it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_ProgressedFrom Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ProgressedTo follows the same nullable pattern as ProgressedFrom and is read from the same
    ''' lookup row.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedTo")> Public ReadOnly Property GroupMemberID_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.ProgressedTo
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ProgressedTo_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ProgressedTo", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Hidden only when Display mode meets a Nothing value. A hook answer of Show overrides even
    ''' that case.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_ProgressedTo Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ProgressedNotification is a nullable Date. In design mode CDate parses a fixed literal using
    ''' the current culture's rules.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedNotification")> Public ReadOnly Property GroupMemberID_ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return GroupMemberID_GroupMemberLK?.ProgressedNotification
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the notification date. The user hook may supply the whole string;
    ''' otherwise the date is formatted here, and Nothing leaves the empty string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Formatted As String
        Get
            Dim tmpL As String = ""
            ' UserGetFormattedValue is checked before any formatting, so a hook returning True
            ' fully replaces the built-in format, including for a Nothing date.
            If Not UserGetFormattedValue("GroupMemberID_ProgressedNotification", tmpL) Then
                ' Formats with the current UI culture as a two-digit day, abbreviated month name
                ' and two-digit year, separated by hyphens. Month names therefore follow the UI
                ' language.
                If Me.GroupMemberID_ProgressedNotification IsNot Nothing Then tmpL = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_ProgressedNotification)
            End If
            Return tmpL
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ProgressedNotification", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' The visibility test uses the raw Date? rather than the formatted text. A hook that formats a
    ''' Nothing date into non-empty text still leaves the field hidden in Display mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_ProgressedNotification Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TransferedFrom is a nullable Guid on the group member row. The spelling matches the column
    ''' name passed to VSEditor and the hook keys below.
    ''' </summary>
    <VSEditor("tblGroupMember", "TransferedFrom")> Public ReadOnly Property GroupMemberID_TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.TransferedFrom
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_TransferedFrom_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_TransferedFrom", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' The hook key "GroupMemberID_TransferedFrom" keeps the same spelling as the property. Any
    ''' user visibility or label code must use that exact string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_TransferedFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_TransferedFrom Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TransferedTo mirrors TransferedFrom and is read from the same lookup row under the
    ''' design-mode guard.
    ''' </summary>
    <VSEditor("tblGroupMember", "TransferedTo")> Public ReadOnly Property GroupMemberID_TransferedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.TransferedTo
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_TransferedTo_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_TransferedTo", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Display mode hides a Nothing TransferedTo; all other view modes show it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_TransferedTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_TransferedTo Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LedgerCode comes from the group table and is nullable here, unlike ServiceType. A missing
    ''' value is therefore Nothing rather than a converted Guid.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")> Public ReadOnly Property GroupMemberID_LedgerCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LedgerCode_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LedgerCode", tmpL) Then
                tmpL = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return tmpL
        End Get
    End Property
    ''' <summary>
    ''' Because LedgerCode is Guid?, the Display-mode rule can test Is Nothing. Both an absent
    ''' lookup row and an empty column hide it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        If Me.GroupMemberID_LedgerCode Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Ledger code description from the ledger code table, with an editor length limit of 50.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)> Public ReadOnly Property GroupMemberID_LedgerCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            Return GroupMemberID_GroupMemberLK?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Label As String
        Get
            Dim tmpL As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LedgerCodeDsc", tmpL) Then
                ' The default text "Ledger Code" matches the LedgerCode label, but the key
                ' "LedgerCodeDsc" keeps translations separate.
                tmpL = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return tmpL
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Display Then
                        ' Example: hook returns Notspecified, ViewMode is Display, and the
                        ' description is "", which gives False. An absent lookup gives Nothing,
                        ' which compares equal to "" and also gives False.
                        If Me.GroupMemberID_LedgerCodeDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LedgerCodeRef is read from the ledger code table through the lookup, with an editor length
    ''' limit of 50. In design mode it returns a fixed string instead.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)> Public ReadOnly Property GroupMemberID_LedgerCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            Return GroupMemberID_GroupMemberLK?.LedgerCodeRef
        End Get
    End Property

End Class
