' Exposes fields of the hire object returned by HireID_HireLK as read-only properties of the SLA
' history view model. Each value property comes with _Label and _Visible properties, and dates and
' decimal amounts also get a _Formatted property. Every value getter returns a fixed constant when
' Bootstrapper.IsDesignMode is True; otherwise it reads HireID_HireLK through the null-conditional
' operator. Label and formatted getters first call the inherited UserGetLabelDsc or
' UserGetFormattedValue hook, keyed by the property name, and fall back to XperiosLanguage text or
' String.Format only when the hook returns False. Visible getters follow UserCodeCheckVisibility;
' on Notspecified most of them call the matching value getter, so visibility in List mode depends
' on that getter's Nothing and zero results.
Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' When UserGetLabelDsc returns True, res is returned as that call left it. Otherwise the
    ''' language string under key ResourceGroup is used, with Resource Group as its default text.
    ''' The hook key HireID_ResourceGroup and the language key are separate strings, so renaming one
    ''' does not rename the other.
    ''' </summary>
    Public ReadOnly Property HireID_ResourceGroup_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_ResourceGroup", res) = False Then
                res = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other _Visible properties here, Notspecified yields True in every view mode, so
    ''' this field is shown in List mode even when empty. It is hidden only by an explicit Hide or
    ''' by an enum value outside the three handled cases.
    ''' </summary>
    Public ReadOnly Property HireID_ResourceGroup_Visible As Boolean
        Get
            ' The visibility hook is keyed by the value property's name. Any result other than
            ' Hide, Show or Notspecified falls to Case Else and hides the field.
            Select Case Me.UserCodeCheckVisibility("HireID_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dummy = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to table tblHire, column ResourceType. In design mode a
    ''' fixed Guid is returned before HireID_HireLK is touched. Otherwise ?. yields Nothing when
    ''' HireID_HireLK is Nothing, so an absent hire reads as no value.
    ''' </summary>
    <Core.VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property HireID_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.ResourceType
        End Get
    End Property

    ''' <summary>
    ''' The hook result wins when UserGetLabelDsc returns True; the fallback reads key ResourceType
    ''' with default text Resource Type.
    ''' </summary>
    Public ReadOnly Property HireID_ResourceType_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_ResourceType", res) = False Then
                res = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' This is the pattern shared by the remaining _Visible properties. An explicit Hide or Show
    ''' from the hook decides outright. Notspecified defers to the data only in List view mode, and
    ''' every other view mode shows the field.
    ''' </summary>
    Public ReadOnly Property HireID_ResourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode the column appears only when HireID_ResourceType has a value. A
                    ' row whose HireID_HireLK is Nothing, or whose ResourceType is Nothing, hides
                    ' it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_ResourceType.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Quantity is exposed as Integer rather than a nullable, so HireID_Quantity_Visible judges
    ''' emptiness by zero instead of HasValue. The design-mode value 1 keeps the field visible in
    ''' List mode.
    ''' </summary>
    <Core.VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property HireID_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return HireID_HireLK?.Quantity
        End Get
    End Property

    ''' <summary>
    ''' Property name, language key and default text all read Quantity; only the hook key carries
    ''' the HireID_ prefix.
    ''' </summary>
    Public ReadOnly Property HireID_Quantity_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Quantity", res) = False Then
                res = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' A quantity of 0 hides the field in List mode. Any nonzero value,
                        ' including a negative one, counts as set and shows it.
                        Return (HireID_Quantity <> 0)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter follows the same design-mode short-circuit as the other Guid fields and reads
    ''' column Booker of tblHire through HireID_HireLK.
    ''' </summary>
    <Core.VSEditor("tblHire", "Booker")>
    Public ReadOnly Property HireID_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Booker
        End Get
    End Property

    ''' <summary>
    ''' The language key Booker has the default text Booker. A hook override under HireID_Booker
    ''' replaces both.
    ''' </summary>
    Public ReadOnly Property HireID_Booker_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Booker", res) = False Then
                res = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision in List mode, a Booker of Nothing hides the column;
                    ' other view modes always show it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Booker.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Debtor of tblHire. Nothing is returned when HireID_HireLK is
    ''' Nothing or its Debtor has no value.
    ''' </summary>
    <Core.VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property HireID_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Debtor
        End Get
    End Property

    ''' <summary>
    ''' The fallback label uses key Debtor with default text Debtor.
    ''' </summary>
    Public ReadOnly Property HireID_Debtor_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Debtor", res) = False Then
                res = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode the column is shown only when a Debtor Guid is present.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Debtor.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode this returns a fixed date built by CDate from the text 01-Jan-2000; otherwise
    ''' it returns the nullable date from HireID_HireLK.
    ''' </summary>
    <Core.VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return HireID_HireLK?.LeaveRequestNotificationDate
        End Get
    End Property

    ''' <summary>
    ''' When the hook supplies text, no formatting is done. Otherwise a date with no value leaves
    ''' res empty, and a present date is written as a two-digit day, an abbreviated month name and a
    ''' two-digit year, so the design-mode value prints as 01-Jan-00.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetFormattedValue("HireID_LeaveRequestNotificationDate", res) = False Then
                If HireID_LeaveRequestNotificationDate.HasValue = True Then
                    ' The culture passed is CurrentUICulture, not CurrentCulture, so the month
                    ' abbreviation follows the interface language rather than the regional format
                    ' settings.
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestNotificationDate)
                End If
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The default text here is the shorter word Notification, under the language key
    ''' LeaveRequestNotificationDate.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_LeaveRequestNotificationDate", res) = False Then
                res = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode the field shows only when a notification date is present; other
                    ' view modes always show it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_LeaveRequestNotificationDate.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter has the same shape as HireID_LeaveRequestNotificationDate but reads column
    ''' LeaveRequestDate; its design-mode date is the same constant.
    ''' </summary>
    <Core.VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property HireID_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return HireID_HireLK?.LeaveRequestDate
        End Get
    End Property

    ''' <summary>
    ''' This formatter uses the same dd-MMM-yy pattern and the UI culture. An empty date gives an
    ''' empty string, not a formatted default date.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestDate_Formatted As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetFormattedValue("HireID_LeaveRequestDate", res) = False Then
                If HireID_LeaveRequestDate.HasValue = True Then
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestDate)
                End If
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The fallback label uses key LeaveRequestDate with default text Leave Request Date.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestDate_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_LeaveRequestDate", res) = False Then
                res = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A LeaveRequestDate with no value hides the column in List mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_LeaveRequestDate.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1000 is carried on the attribute only; this getter returns the stored text
    ''' unchanged, with no length check or trimming.
    ''' </summary>
    <Core.VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveRequestInfo Value)"
            End If
            Return HireID_HireLK?.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' The language key LeaveRequestInfo has the default text Leave Request Info.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestInfo_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_LeaveRequestInfo", res) = False Then
                res = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' VB string comparison treats Nothing as equal to an empty string. So a
                        ' Nothing HireID_HireLK, a Nothing field and a blank field all make this
                        ' False and hide the field in List mode, while a single space counts as
                        ' content.
                        Return (HireID_LeaveRequestInfo <> "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This getter has the same shape as HireID_LeaveRequestInfo, reading column LeaveReasonInfo,
    ''' with its own fixed design-mode text.
    ''' </summary>
    <Core.VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonInfo Value)"
            End If
            Return HireID_HireLK?.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' The fallback label uses key LeaveReasonInfo with default text Leave Reason Info.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveReasonInfo_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_LeaveReasonInfo", res) = False Then
                res = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' As with LeaveRequestInfo, both Nothing and an empty string hide the
                        ' field in List mode.
                        Return (HireID_LeaveReasonInfo <> "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This getter reads column ActivityRate as a nullable Guid; the design-mode branch returns
    ''' before any data access.
    ''' </summary>
    <Core.VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property HireID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' The language key ActivityRate has the default text Activity Rate.
    ''' </summary>
    Public ReadOnly Property HireID_ActivityRate_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_ActivityRate", res) = False Then
                res = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode the field is visible only when an ActivityRate Guid is present.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_ActivityRate.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Remission as a nullable Guid. It is Nothing when the hire or its
    ''' Remission is absent.
    ''' </summary>
    <Core.VSEditor("tblHire", "Remission")>
    Public ReadOnly Property HireID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' The language key Remission has the default text Remission.
    ''' </summary>
    Public ReadOnly Property HireID_Remission_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Remission", res) = False Then
                res = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Remission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Remission of Nothing hides the field in List mode; other view modes ignore
                    ' the value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Remission.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Bursary1 as a nullable Guid. The separate amount is exposed by
    ''' HireID_Bursary1Amt.
    ''' </summary>
    <Core.VSEditor("tblHire", "Bursary1")>
    Public ReadOnly Property HireID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' The language key Bursary1 has the default text Bursary 1, with a space the key lacks.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Bursary1", res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Guid property alone decides visibility here. A bursary with an amount
                    ' but no Guid is still hidden in List mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Bursary1.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Bursary2 as a nullable Guid, in parallel with HireID_Bursary1.
    ''' </summary>
    <Core.VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property HireID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Bursary2
        End Get
    End Property

    ''' <summary>
    ''' The language key Bursary2 has the default text Bursary 2.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Bursary2", res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode the field is shown only when the Bursary2 Guid has a value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Bursary2.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter is typed Decimal rather than nullable, so the matching _Visible property treats
    ''' zero as empty. The design-mode value is 1.
    ''' </summary>
    <Core.VSEditor("tblHire", "Bursary1Amt")>
    Public ReadOnly Property HireID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return HireID_HireLK?.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date formatters, an amount is always formatted when the hook declines, so zero
    ''' prints as a currency zero rather than an empty string. The {0:c} format with no provider
    ''' uses CurrentCulture, not the CurrentUICulture used for dates; under en-US the design-mode
    ''' value 1 renders as $1.00.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Formatted As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetFormattedValue("HireID_Bursary1Amt", res) = False Then
                res = String.Format("{0:c}", HireID_Bursary1Amt)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The fallback label uses key Bursary1Amt with default text Bursary 1 Amt.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Bursary1Amt", res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode only a nonzero amount shows the field, and a negative amount
                    ' counts as set. The amount's visibility does not depend on whether
                    ' HireID_Bursary1 has a value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Bursary1Amt <> 0)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Bursary2Amt as a Decimal, with a design-mode value of 1.
    ''' </summary>
    <Core.VSEditor("tblHire", "Bursary2Amt")>
    Public ReadOnly Property HireID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return HireID_HireLK?.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' This formatter uses the same currency formatting and CurrentCulture as
    ''' HireID_Bursary1Amt_Formatted, and gives a non-empty result even for zero.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2Amt_Formatted As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetFormattedValue("HireID_Bursary2Amt", res) = False Then
                res = String.Format("{0:c}", HireID_Bursary2Amt)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The language key Bursary2Amt has the default text Bursary 2 Amt.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2Amt_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Bursary2Amt", res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An amount of exactly 0 hides the field in List mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Bursary2Amt <> 0)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Subsidy as a nullable Guid.
    ''' </summary>
    <Core.VSEditor("tblHire", "Subsidy")>
    Public ReadOnly Property HireID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Subsidy
        End Get
    End Property

    ''' <summary>
    ''' The language key Subsidy has the default text Subsidy.
    ''' </summary>
    Public ReadOnly Property HireID_Subsidy_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Subsidy", res) = False Then
                res = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode the field is shown only when a Subsidy Guid is present.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Subsidy.HasValue = True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column DiscountDsc; MaxLength 255 is attribute metadata and is not
    ''' enforced by the getter.
    ''' </summary>
    <Core.VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property HireID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DiscountDsc Value)"
            End If
            Return HireID_HireLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' The default text Discount matches HireID_Discount_Label, but the language keys DiscountDsc
    ''' and Discount differ, so translations can tell the two apart.
    ''' </summary>
    Public ReadOnly Property HireID_DiscountDsc_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_DiscountDsc", res) = False Then
                res = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and an empty description both hide the field in List mode, by the
                    ' same string rule as the other text fields.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_DiscountDsc <> "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Discount as a Decimal; design mode returns 1.
    ''' </summary>
    <Core.VSEditor("tblHire", "Discount")>
    Public ReadOnly Property HireID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return HireID_HireLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' A zero discount still formats as a currency zero when the hook declines; only the _Visible
    ''' property treats zero as empty.
    ''' </summary>
    Public ReadOnly Property HireID_Discount_Formatted As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetFormattedValue("HireID_Discount", res) = False Then
                res = String.Format("{0:c}", HireID_Discount)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The language key Discount has the default text Discount.
    ''' </summary>
    Public ReadOnly Property HireID_Discount_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Discount", res) = False Then
                res = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In List mode a nonzero discount shows the field. This is independent of
                    ' whether HireID_DiscountDsc holds text.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Discount <> 0)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Narrative, with MaxLength 255 on the attribute and no truncation in
    ''' the getter.
    ''' </summary>
    <Core.VSEditor("tblHire", "Narrative", MaxLength:=255)>
    Public ReadOnly Property HireID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Narrative Value)"
            End If
            Return HireID_HireLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' The language key Narrative has the default text Narrative.
    ''' </summary>
    Public ReadOnly Property HireID_Narrative_Label As String
        Get
            Dim res As String
            res = ""
            If Me.UserGetLabelDsc("HireID_Narrative", res) = False Then
                res = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HireID_Narrative_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and an empty string both make this False, hiding the field in List
                    ' mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return (HireID_Narrative <> "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This getter reads column Status, whose attribute declares MaxLength 1. Design mode returns
    ''' the single character A; otherwise the value comes through ?. and is Nothing when
    ''' HireID_HireLK is Nothing.
    ''' </summary>
    <Core.VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property HireID_Status As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "A"
            End If
            Return HireID_HireLK?.Status
        End Get
    End Property

End Class
