' Exposes the loaded service type's settings on the audition view model as read-only,
' display-ready properties. Each setting follows one pattern. A value property reads the matching
' member of ServiceType_ServiceTypeLK through a null-conditional access, or returns a fixed sample
' while Bootstrapper.IsDesignMode is set. A _Label property asks the UserGetLabelDsc hook first
' and otherwise falls back to XperiosLanguage, and a few settings add a _Formatted property built
' on the UserGetFormattedValue hook. Each _Visible property asks UserCodeCheckVisibility for an
' override; when none is given, it may hide empty values while ViewMode is View. None of these
' getters caches anything, so each read recomputes from the lookup, the hooks and the current
' ViewMode.
Imports System.Text.Json
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "ServiceType Fields"

    ''' <summary>
    ''' Has visibility only, with no value property beside it here. An override from
    ''' UserCodeCheckVisibility decides first. With Notspecified, both ViewMode branches return
    ''' True, so the field shows in view and edit modes alike.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        Return True
                    Else
                        Return True
                    End If
                ' Case Else covers any CheckVisibilityEnum member other than Hide, Show and
                ' Notspecified, and such a value hides the field instead of showing it. Every
                ' _Visible property below ends with this same fallback, so adding an enum member
                ' hides these fields until the getters handle it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the MultiActivityDiscountType column of tblServiceType
    ''' with a one-character limit. That limit matches the single-letter codes the _Formatted
    ''' property below decodes.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
        Get
            ' Design mode returns before the lookup is touched, giving the sample code "N", which
            ' ServiceType_MultiActivityDiscountType_Formatted renders as "None".
            If Bootstrapper.IsDesignMode Then Return "N"
            ' When ServiceType_ServiceTypeLK is Nothing, the ?. operator yields Nothing, so
            ' callers must handle Nothing as well as a code; the _Formatted and _Visible
            ' properties below both do.
            Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get

    End Property

    ''' <summary>
    ''' Turns the one-letter discount code into a display word. A UserGetFormattedValue override
    ''' that returns True replaces the whole mapping. Otherwise a Nothing code and any unrecognised
    ''' code both come back as an empty string, never as Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted() As String
        Get
            Dim result As String = ""
            ' The hook fills result and returns True to claim the value. On False, whatever it put
            ' in result is not used, because every branch below returns its own literal.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", result) = True Then Return result
            If ServiceType_MultiActivityDiscountType Is Nothing Then
                Return ""
            Else
                ' Example: a lookup code of "P" gives "Percentage", "V" gives "Value", and a code
                ' such as "X" falls to Case Else and gives "".
                Select Case ServiceType_MultiActivityDiscountType
                    Case "N"
                        Return "None"
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select

            End If
        End Get
    End Property

    ''' <summary>
    ''' Every _Label property here works the same way. A True return from UserGetLabelDsc supplies
    ''' the caption outright. Otherwise the language lookup is asked for the key without the
    ''' ServiceType_ prefix, with the English caption as the second argument, so hook keys and
    ''' language keys differ in form.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With no override in View mode, an empty code hides the field. In any other ViewMode, the
    ''' field shows regardless of its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        ' VB's string equality treats Nothing as equal to "", so a missing lookup
                        ' or a missing code hides the field here just like an empty code does.
                        ' Example: "V" shows the field, while Nothing or "" hides it.
                        If ServiceType_MultiActivityDiscountType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the "None" choice of the discount type, keyed by the property name plus the option
    ''' word. Unlike the field itself, the unspecified case returns True whatever the ViewMode or
    ''' current code, so only an explicit Hide from the hook, or an unexpected enum value, removes
    ''' this option.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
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
    ''' Same rule as the None option, applied to the "Percentage" choice that the _Formatted mapping
    ''' pairs with the code "P".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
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
    ''' Same rule again, for the "Value" choice that the _Formatted mapping pairs with the code "V".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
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
    ''' Single-precision discount amount taken from the lookup. Design mode returns 1, a non-zero
    ''' value that also passes the View-mode check in
    ''' ServiceType_MultiActivityDiscountValue_Visible.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
        End Get

    End Property

    ''' <summary>
    ''' Without an override, the number is turned into text by interpolation, which uses the current
    ''' culture. For example, 2.5 becomes "2.5", or "2,5" under a culture with a comma decimal
    ''' separator. No rounding or fixed decimals are applied.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted() As String
        Get
            Dim result As String = ""
            ' The hook key includes the ServiceType_ prefix, so an override registered for this
            ' property does not affect ServiceType_MultiActivityAdultDiscount_Formatted.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", result) = True Then Return result
            result = $"{ServiceType_MultiActivityDiscountValue}"
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With no override in View mode, a value of exactly 0 is treated as empty and hides the field.
    ''' Negative and fractional values still show. Example: 0 hides the field, while 0.5 or -1 shows
    ''' it. Outside View mode, the field always shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        If ServiceType_MultiActivityDiscountValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A separate Single setting from the same lookup, independent of
    ''' ServiceType_MultiActivityDiscountValue. Design mode again returns 1 so the View-mode check
    ''' below shows it.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
        End Get

    End Property

    ''' <summary>
    ''' Follows the same hook-then-interpolate path as the discount value, under its own hook key.
    ''' Overrides for the two discounts can therefore differ, and both fall back to
    ''' culture-dependent text.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", result) = True Then Return result
            result = $"{ServiceType_MultiActivityAdultDiscount}"
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        ' The test is exact equality on a Single, so a stored 0 hides the field
                        ' while any non-zero value, however small, such as 0.01, keeps it visible.
                        If ServiceType_MultiActivityAdultDiscount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer setting read from the lookup. Design mode gives 1, which passes the non-zero
    ''' View-mode test below.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
        End Get

    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", result) = True Then Return result
            ' The language key is the bare column name MultiActivityDiscountMaxNo, while the hook
            ' key above carries the ServiceType_ prefix.
            result = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        ' Example in View mode without an override: 0 hides the field and 3 shows
                        ' it. In edit mode both show.
                        If ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here the Boolean settings return False in design mode, unlike the numeric settings
    ''' above, which return 1.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.SendWithdrawalEmail
        End Get

    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For Boolean settings, the unspecified case returns True in both ViewMode branches, so a
    ''' False flag is still shown in View mode. Only a Hide from UserCodeCheckVisibility, or an
    ''' unexpected enum value, removes the field; these flags never count as empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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
    ''' Same pattern as ServiceType_SendWithdrawalEmail, reading the SendTransferEmail flag of the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.SendTransferEmail
        End Get

    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the Boolean rule: shown whenever the hook does not say Hide or return an
    ''' unknown value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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
    ''' Another Boolean flag from the lookup, following the same design-mode False and ?. access.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.SendNextLessonEmail
        End Get

    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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
    ''' Hook keys for this property use its full combined name. An override aimed at
    ''' ServiceType_SendWithdrawalEmail or ServiceType_SendTransferEmail therefore does not reach
    ''' this flag, and the reverse holds too.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail
        End Get

    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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
    ''' Boolean flag from the lookup. Its _Label and _Visible companions below use the same Boolean
    ''' rules as the other email flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.SendResourceAssignedEmail
        End Get

    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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
    ''' A nullable Guid, so the ?. access passes Nothing straight through when the lookup is absent
    ''' or its own value is unset. Design mode returns a fixed parsed Guid that does have a value.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ServiceType_ServiceTypeLK?.ResourceServiceType
        End Get

    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        ' In View mode with no override, the test is Is Nothing rather than an
                        ' emptiness check. Any Guid that has a value keeps the field visible,
                        ' whatever that value is.
                        If ServiceType_ResourceServiceType Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long text limited to the 4000 characters the attribute declares. Design mode returns a
    ''' bracketed placeholder naming the column, not real data.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            Return Me.ServiceType_ServiceTypeLK?.AssignmentInfo
        End Get

    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        ' Same empty-text rule as the discount type: Nothing or "" hides the field
                        ' in View mode. A string of only spaces does not equal "" and stays
                        ' visible.
                        If ServiceType_AssignmentInfo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text setting with the same 4000-character attribute limit and a bracketed design-time
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            Return Me.ServiceType_ServiceTypeLK?.ApplicationText
        End Get

    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        ' Example: with no override in View mode, Nothing or "" hides this text,
                        ' and any non-empty text shows it. In edit mode it always shows.
                        If ServiceType_ApplicationText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text setting read the same way as ServiceType_ApplicationText. Its visibility uses the same
    ''' empty-text rule.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            Return Me.ServiceType_ServiceTypeLK?.AcceptedText
        End Get

    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        If ServiceType_AcceptedText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text setting from the lookup with the same 4000-character limit and placeholder behaviour as
    ''' the other text settings.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            Return Me.ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
        End Get

    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        If ServiceType_OfferAcceptanceInfo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last of the text settings. Nothing or "" hides it in View mode without an override, as with
    ''' the others.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            Return Me.ServiceType_ServiceTypeLK?.WithdrawalEmailText
        End Get

    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
                        If ServiceType_WithdrawalEmailText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup. As with the other flags, it is False in design mode and shown
    ''' unless the hook hides it.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.DirectPurchase
        End Get

    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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
    ''' Boolean flag from the lookup, read through the same null-conditional access as the settings
    ''' above.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.UseOfferProcess
        End Get

    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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
    ''' Final Boolean setting here. Its visibility below follows the same show-unless-hidden rule as
    ''' the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.ProgressSchedules
        End Get

    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", result) = True Then Return result
            result = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so a False value still appears in View mode unless
    ''' UserCodeCheckVisibility returns Hide or an unexpected value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AmendmentViewModelBaseViewModes.View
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


End Class
