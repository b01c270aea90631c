' Exposes, as read-only properties of the tuition applicant view model, the fields of the object
' returned by HireID_HireLK, each with a label and a visibility flag, and with display text for
' XML, date, rate and money fields. Every value getter returns a placeholder in design mode, then
' reads HireID_HireLK and falls back to Nothing (null or the type's default) when it is absent.
' Label, formatted and visibility getters first ask the user hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility, keyed by the property's own name, and use
' built-in defaults only when a hook declines. Nothing is cached: every get re-reads the value
' through HireID_HireLK, so no call order is needed and the results always follow the current
' record and ViewMode.
Option Strict On

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel


#Region "Properties"
    ''' <summary>
    '''   Gets the Notes value for this Relationship.
    ''' </summary>
    ''' <value>The Notes value.</value>
    <VSEditor("tblHire", "Notes", MaxLength:=1000)>
    Public ReadOnly Property HireID_Notes As String
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Reads HireID_HireLK once into a local so the null test and the member read act on
            ' the same instance, and the property is evaluated once per get rather than twice.
            Dim currentFK = HireID_HireLK
            ' With no related object the String result is a null reference; HireID_Notes_Visible
            ' compares it with "" and, under VB string comparison, Nothing = "" is True, so null
            ' and empty notes behave the same.
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.Notes
        End Get
    End Property

    ''' <summary>
    ''' Caption text: the UserGetLabelDsc hook is asked first with the key "HireID_Notes", and only
    ''' when it returns False is the language string looked up with key "Notes" and English fallback
    ''' "Notes".
    ''' </summary>
    Public ReadOnly Property HireID_Notes_Label() As String
        Get
            Dim strResult As String = ""
            ' When the hook returns True, whatever strResult holds after the call is returned
            ' unchanged, so an override that leaves it untouched yields the initial "".
            If UserGetLabelDsc("HireID_Notes", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility merges the per-field override with the view mode; the value is re-read through
    ''' HireID_Notes on each get, so the flag tracks the current record.
    ''' </summary>
    Public ReadOnly Property HireID_Notes_Visible() As Boolean
        Get

            ' Hide and Show from the hook win outright regardless of mode or value; only
            ' Notspecified falls through to the default rule.
            Select Case UserCodeCheckVisibility("HireID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Any mode other than View shows the field, so an empty note stays reachable
                    ' for editing.
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode an empty note is hidden: with no related object, HireID_Notes
                    ' is Nothing, Nothing = "" is True, and False is returned; any non-empty text
                    ' shows.
                    If HireID_Notes = "" Then Return False Else Return True
                ' Any value besides the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the AdditionalInformationForm value for this Relationship.
    ''' </summary>
    ''' <value>The AdditionalInformationForm value.</value>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property HireID_AdditionalInformationForm As Guid?
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same single-read pattern; Return Nothing here gives a Guid? without a value, which
            ' the visibility check treats as missing.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.AdditionalInformationForm
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup uses the key "HireID_AdditionalInformationForm"; the default text splits the
    ''' words, "Additional Information Form".
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationForm_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_AdditionalInformationForm", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Visible() As Boolean
        Get

            ' Same override-then-default rule as the other visibility getters, keyed by
            ' "HireID_AdditionalInformationForm".
            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' For a nullable Guid only a missing value hides the field in View mode; any
                    ' stored value, whatever it is, shows it.
                    If HireID_AdditionalInformationForm Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the AdditionalInformationXML value for this Relationship.
    ''' </summary>
    ''' <value>The AdditionalInformationXML value.</value>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property HireID_AdditionalInformationXML As String
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            ' The XML text comes straight from the related object, or null when there is none.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.AdditionalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Display text for the XML: a UserGetFormattedValue override wins; otherwise the raw value is
    ''' passed through CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("HireID_AdditionalInformationXML", strResult) = False Then
                ' The argument can be Nothing when HireID_HireLK is absent, so it is
                ' FormatXMLContent that decides what a missing value displays as.
                strResult = CoreFunctions.FormatXMLContent(HireID_AdditionalInformationXML)
            End If
            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Caption key "HireID_AdditionalInformationXML", default "Additional Information XML".
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_AdditionalInformationXML", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Tests the raw value, not the formatted text, so the decision does not depend
                    ' on FormatXMLContent; null or "" hides in View mode.
                    If HireID_AdditionalInformationXML = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the ResourceGroup value for this Relationship.
    ''' </summary>
    ''' <value>The ResourceGroup value.</value>
    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property HireID_ResourceGroup As Guid?
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable Guid result: no related object gives a Guid? with no value.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.ResourceGroup
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroup_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_ResourceGroup", strResult) = False Then
                ' Default caption "Resource Group", looked up under the key "ResourceGroup".
                strResult = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroup_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' In View mode a missing ResourceGroup hides the field; edit modes already
                    ' returned True above.
                    If HireID_ResourceGroup Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the ResourceType value for this Relationship.
    ''' </summary>
    ''' <value>The ResourceType value.</value>
    <VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property HireID_ResourceType As Guid?
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same pattern as HireID_ResourceGroup, reading the ResourceType member.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.ResourceType
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceType_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_ResourceType", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Only a missing value hides ResourceType in View mode.
                    If HireID_ResourceType Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the Quantity value for this Relationship.
    ''' </summary>
    ''' <value>The Quantity value.</value>
    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property HireID_Quantity As Integer
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return 1
            ' For an Integer property Return Nothing yields 0, so callers cannot tell a missing
            ' related object from a stored quantity of zero.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.Quantity
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_Quantity", strResult) = False Then
                ' Key and default caption are both "Quantity".
                strResult = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Consequence of the default above: in View mode a quantity of 0, stored or
                    ' from a missing object, hides the field, while 1 or more shows it.
                    If HireID_Quantity = 0 Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the Booker value for this Relationship.
    ''' </summary>
    ''' <value>The Booker value.</value>
    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property HireID_Booker As Guid?
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable Guid read of the Booker member; absent object gives no value.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.Booker
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_Booker", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Missing Booker hides the field in View mode only.
                    If HireID_Booker Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the Debtor value for this Relationship.
    ''' </summary>
    ''' <value>The Debtor value.</value>
    <VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property HireID_Debtor As Guid?
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable Guid read of the Debtor member; absent object gives no value.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.Debtor
        End Get
    End Property

    Public ReadOnly Property HireID_Debtor_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_Debtor", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_Debtor_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Missing Debtor hides the field in View mode only.
                    If HireID_Debtor Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the LeaveRequestNotificationDate value for this Relationship.
    ''' </summary>
    ''' <value>The LeaveRequestNotificationDate value.</value>
    <VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate As Date?
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Date? result: with no related object the value is empty rather than a default date.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.LeaveRequestNotificationDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date: override first; otherwise only a present date is formatted and a
    ''' missing one leaves the initial "".
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Formatted() As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("HireID_LeaveRequestNotificationDate", strResult) = False Then
                ' The HasValue-style test keeps an empty Date? out of String.Format, so the
                ' display stays blank instead of showing some placeholder date.
                If HireID_LeaveRequestNotificationDate IsNot Nothing Then
                    ' Uses CurrentUICulture explicitly, so the month abbreviation follows the UI
                    ' language; the fifth day of a month shows as "05-", the culture's short month
                    ' name, "-" and the year's last two digits.
                    strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestNotificationDate)
                End If
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestNotificationDate", strResult) = False Then
                ' The default caption is "Notification", not a spaced form of the key, so key and
                ' caption text differ for this field.
                strResult = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' A missing notification date hides the field in View mode; edit modes always
                    ' show it.
                    If HireID_LeaveRequestNotificationDate Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the LeaveRequestDate value for this Relationship.
    ''' </summary>
    ''' <value>The LeaveRequestDate value.</value>
    <VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property HireID_LeaveRequestDate As Date?
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Date? read of LeaveRequestDate; empty when there is no related object.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestDate_Formatted() As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("HireID_LeaveRequestDate", strResult) = False Then
                If HireID_LeaveRequestDate IsNot Nothing Then
                    ' Same dd-MMM-yy pattern and UI culture as the notification date, reached only
                    ' when the value is present.
                    strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestDate)
                End If
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestDate_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestDate", strResult) = False Then
                ' Default caption "Leave Request Date" under key "LeaveRequestDate".
                strResult = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Missing leave request date hides the field in View mode.
                    If HireID_LeaveRequestDate Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the LeaveRequestInfo value for this Relationship.
    ''' </summary>
    ''' <value>The LeaveRequestInfo value.</value>
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveRequestInfo As String
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            ' String read; null when there is no related object.
            Return currentFK.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestInfo_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestInfo", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestInfo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Null or empty leave request info hides the field in View mode, because
                    ' Nothing = "" is True in VB.
                    If HireID_LeaveRequestInfo = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the LeaveReasonInfo value for this Relationship.
    ''' </summary>
    ''' <value>The LeaveReasonInfo value.</value>
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveReasonInfo As String
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            ' String read; null when there is no related object.
            Return currentFK.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveReasonInfo_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_LeaveReasonInfo", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveReasonInfo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Null or empty leave reason info hides the field in View mode.
                    If HireID_LeaveReasonInfo = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property







    ''' <summary>
    '''   Gets the VATRate value for this Relationship.
    ''' </summary>
    ''' <value>The VATRate value.</value>
    <VSEditor("tblHire", "VATRate")>
    Public ReadOnly Property HireID_VATRate As Single
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return 1
            ' For a Single property Return Nothing yields 0.0F, so a missing related object reads
            ' as a zero rate.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.VATRate
        End Get
    End Property

    Public ReadOnly Property HireID_VATRate_Formatted() As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("HireID_VATRate", strResult) = False Then
                ' "{0}" with no provider uses the current culture's general number format with no
                ' percent sign; 17.5 shows as "17.5" or "17,5" depending on the decimal separator,
                ' and a missing object shows "0".
                strResult = String.Format("{0}", HireID_VATRate)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_VATRate_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_VATRate", strResult) = False Then
                ' Default caption is "VATRate" with no space, unlike the spaced captions of the
                ' other fields.
                strResult = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_VATRate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' Exact equality with 0.0F: a zero rate or a missing object hides the field in
                    ' View mode, while any non-zero rate, however small, shows it.
                    If HireID_VATRate = 0.0F Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''   Gets the Fee value for this Relationship.
    ''' </summary>
    ''' <value>The Fee value.</value>
    <VSEditor("tblHire", "Fee")>
    Public ReadOnly Property HireID_Fee As Decimal
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' For a Decimal property Return Nothing yields 0D, so a missing related object reads
            ' as a zero fee.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.Fee
        End Get
    End Property

    Public ReadOnly Property HireID_Fee_Formatted() As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("HireID_Fee", strResult) = False Then
                ' "{0:c}" takes the currency symbol and decimals from the current culture (not the
                ' UI culture the dates use); in a culture with two currency decimals, 12.5D shows
                ' as 12.50 with its symbol, and a missing object shows zero in currency form
                ' rather than blank.
                strResult = String.Format("{0:c}", HireID_Fee)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_Fee_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_Fee", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_Fee_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' A fee of exactly 0D, stored or from a missing object, hides the field in
                    ' View mode.
                    If HireID_Fee = 0D Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property




    ''' <summary>
    '''   Gets the RemissionAmt value for this Relationship.
    ''' </summary>
    ''' <value>The RemissionAmt value.</value>
    <VSEditor("tblHire", "RemissionAmt")>
    Public ReadOnly Property HireID_RemissionAmt As Decimal
        Get
            'When in design mode we just return a value which describes the properties value.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' Decimal read of RemissionAmt; a missing object gives 0D.
            Dim currentFK = HireID_HireLK
            If currentFK Is Nothing Then Return Nothing
            Return currentFK.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property HireID_RemissionAmt_Formatted() As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("HireID_RemissionAmt", strResult) = False Then
                ' Currency formatting as for the fee, so a zero remission still displays as a
                ' currency amount.
                strResult = String.Format("{0:c}", HireID_RemissionAmt)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_RemissionAmt_Label() As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("HireID_RemissionAmt", strResult) = False Then
                ' Default caption keeps the abbreviation: "Remission Amt".
                strResult = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property HireID_RemissionAmt_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' A remission of exactly 0D hides the field in View mode; edit modes show it
                    ' whatever the amount.
                    If HireID_RemissionAmt = 0D Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
