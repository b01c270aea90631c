' Exposes read-only, display-ready copies of the fields of the lookup service type linked to an
' application line, so views can bind to them through this line. Each field follows the same
' pattern: a value property reads through ServiceType_ServiceTypeLK, and optional companions build
' a label, a formatted text or a visibility flag. Companions first ask an overridable user hook
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in
' rules only when the hook declines. In design mode the value properties return fixed sample
' values and never touch the lookup. No state is stored here, so every read recomputes from the
' current lookup and ViewMode, and properties may be read in any order.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "LK Fields"

    ''' <summary>
    ''' Decides whether the note-of-interest area is shown by combining the visibility hook's
    ''' verdict with the current ViewMode and whether ServiceType_NoteOfInterestArea has a value.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            ' The hook's verdict overrides everything: Hidden and Visible are final, and only
            ' Editor falls through to the built-in rule below.
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Editor means "apply the default rule": in Search mode the field is shown only
                ' when it has a value, and in every other mode it is always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search mode a field with no value has nothing to filter on, so it is
                        ' hidden; a Nothing value returns False here and any value returns True.
                        If ServiceType_NoteOfInterestArea Is Nothing = True Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Any verdict other than the three handled ones hides the field, so a new enum
                ' member added later is hidden by default until a case is written for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "_ServiceType.NoteOfInterestArea"

#End Region

#Region "_ServiceType.RequestAdditionalContactsIfAdult"

    ''' <summary>
    ''' Mirrors the RequestAdditionalContactsIfAdult column of tblServiceType through the linked
    ''' lookup; the VSEditor attribute ties the property to that table and column, and the property
    ''' is read-only because the value belongs to the service type, not to this line.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            ' In design mode the lookup is not read, so a designer can render the bound control
            ' without data; False is the sample value.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            ' The lookup is read once into a local so the null check and the member access use the
            ' same instance.
            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Returning Nothing from a Boolean property yields False, so an unlinked line
                ' reads as if the flag were off and callers cannot tell the two cases apart.
                Return Nothing
            Else
                Return obj.RequestAdditionalContactsIfAdult
            End If
        End Get
    End Property


    ''' <summary>
    ''' Builds the caption for this field: a user-supplied label wins, otherwise a translated string
    ''' is looked up.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim Result As String = ""
            ' Result starts empty; when the hook reports True, whatever Result holds after the
            ' call is returned unchanged, so a hook returning True without setting it produces an
            ' empty caption.
            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", Result) = False Then
                ' The first argument is the translation key and the second is the English text
                ' used when no translation exists for the key.
                Result = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[RequestAdditionalContactsIfAdult] Is Null
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            ' For this Boolean field the Editor branch returns True in both modes, so under an
            ' Editor verdict the checkbox shows whether the flag is True or False, and only the
            ' hook can hide it.
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    ' Both outcomes of this mode test are True, so changing ViewMode has no effect
                    ' on this field's visibility.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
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

#Region "_ServiceType.MultiActivityDiscountType"

    ''' <summary>
    ''' MaxLength 1 limits the column to a single-character code, which the Formatted property below
    ''' turns into a word.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time sample "N" maps to "None" in the Formatted property, so
                ' designers see a real option text.
                Return "N"
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' With no linked lookup the code is Nothing, which the Formatted property turns
                ' into an empty string.
                Return Nothing
            Else
                Return obj.MultiActivityDiscountType
            End If
        End Get
    End Property


    ''' <summary>
    ''' Turns the one-letter discount-type code into display text, unless the formatting hook
    ''' supplies its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim Result As String = ""
            ' When the hook returns False, the built-in code table below is used; when it returns
            ' True, its Result is used as is.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", Result) = False Then
                ' A missing code (no lookup, or a null column) displays as empty rather than
                ' failing in the Select.
                If ServiceType_MultiActivityDiscountType Is Nothing Then
                    Result = ""
                Else
                    ' The value property is read a second time here, which re-reads the lookup;
                    ' for example a lookup code of "P" gives "Percentage" and "V" gives "Value".
                    Select Case ServiceType_MultiActivityDiscountType
                        Case "N"
                            Result = "None"
                        Case "P"
                            Result = "Percentage"
                        Case "V"
                            Result = "Value"

                        ' Any code outside N, P and V, including lowercase letters or an empty
                        ' string, displays as empty text.
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' Caption for the discount-type field, using the same hook-then-translation order as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[MultiActivityDiscountType]=''
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            ' Under an Editor verdict in Search mode, the discount type is hidden when it is
            ' empty; in other modes it is always shown.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' VB string equality treats Nothing as equal to "", so both a missing
                        ' lookup and an empty code hide the field in Search mode; a code of "P"
                        ' keeps it visible.
                        If ServiceType_MultiActivityDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "None" choice of the discount type; under an Editor verdict it is always
    ''' shown in every mode and does not depend on the current code.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "Percentage" choice; only the hook can hide it, since the Editor verdict
    ''' always shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "Value" choice; like the other two choices, the Editor verdict shows it
    ''' regardless of ViewMode or the stored code.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.MultiActivityDiscountValue"

    ''' <summary>
    ''' Mirrors the discount amount as a Single; how it is applied (percentage or fixed amount) is
    ''' set by the discount-type code.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-time sample 1 is non-zero, so a control bound to the Visible property
                ' stays shown in the designer's Search preview.
                Return 1
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Returning Nothing from a Single property yields 0, so an unlinked line shows a
                ' zero discount.
                Return Nothing
            Else
                Return obj.MultiActivityDiscountValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' Gives display text for the discount amount, from the hook if it handles it, otherwise a
    ''' plain conversion.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", Result) = False Then
                ' String.Format with "{0}" uses the current culture and no fixed decimals, so 12.5
                ' shows as "12.5" or "12,5" depending on the culture, and a missing lookup shows
                ' "0".
                Result = String.Format("{0}", ServiceType_MultiActivityDiscountValue)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[MultiActivityDiscountValue]=0
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            ' Under an Editor verdict in Search mode the discount amount is hidden when it is
            ' zero; elsewhere it is always shown.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Zero here covers both a stored zero and a missing lookup, since both
                        ' read as 0; an amount of 10 keeps the field visible.
                        If ServiceType_MultiActivityDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.MultiActivityAdultDiscount"

    ''' <summary>
    ''' Mirrors the adult discount amount from the lookup as a Single, following the same
    ''' read-through pattern as the discount value.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Nothing becomes 0 for a Single, so a line with no linked service type reports a
                ' zero adult discount.
                Return Nothing
            Else
                Return obj.MultiActivityAdultDiscount
            End If
        End Get
    End Property


    ''' <summary>
    ''' Display text for the adult discount; a hook can supply it, otherwise the number is converted
    ''' with the current culture.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", Result) = False Then
                ' For example 7.5 becomes "7.5" under an invariant-style culture, and a missing
                ' lookup becomes "0".
                Result = String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
            End If
            Return Result
        End Get
    End Property


    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[MultiActivityAdultDiscount]=0
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            ' The Editor rule here hides the adult discount in Search mode only when it reads as
            ' zero.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' A stored zero and an unlinked line both compare equal to 0 here and are
                        ' hidden alike.
                        If ServiceType_MultiActivityAdultDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.MultiActivityDiscountMaxNo"

    ''' <summary>
    ''' Mirrors an Integer count limit for the multi-activity discount from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Nothing becomes 0 for an Integer, so an unlinked line reads as a limit of zero.
                Return Nothing
            Else
                Return obj.MultiActivityDiscountMaxNo
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the count limit, hook first and translated string second.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[MultiActivityDiscountMaxNo]=0
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            ' No Formatted companion is used for this field; its visibility follows the
            ' zero-hides-in-Search rule.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' A limit of 0 (stored or from a missing lookup) hides the field in Search
                        ' mode; a limit of 3 shows it.
                        If ServiceType_MultiActivityDiscountMaxNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.SendWithdrawalEmail"

    ''' <summary>
    ''' Mirrors the lookup's flag for sending a withdrawal email; it only reads the flag and sends
    ''' nothing itself.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' An unlinked line reports False, the same as a service type whose flag is off.
                Return Nothing
            Else
                Return obj.SendWithdrawalEmail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the withdrawal-email flag, from the label hook or the translation table.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[SendWithdrawalEmail] Is Null
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            ' For this Boolean the Editor verdict always shows the field, so only the hook's
            ' Hidden or an unhandled verdict hides it.
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    ' Both branches return True, so ViewMode does not change the result for this
                    ' flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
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

#Region "_ServiceType.SendTransferEmail"

    ''' <summary>
    ''' Mirrors the lookup's flag for sending a transfer email, read through the linked service
    ''' type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Nothing converts to False for a Boolean, matching a switched-off flag.
                Return Nothing
            Else
                Return obj.SendTransferEmail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the transfer-email flag, hook first, translation fallback second.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[SendTransferEmail] Is Null
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            ' Under an Editor verdict this flag is shown in every mode, whatever its value.
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    ' The Search test does not affect the outcome here because both paths return
                    ' True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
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

#Region "_ServiceType.SendNextLessonEmail"

    ''' <summary>
    ''' Mirrors the lookup's flag for sending a next-lesson email.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' A line with no linked service type reads the flag as False.
                Return Nothing
            Else
                Return obj.SendNextLessonEmail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the next-lesson-email flag, from the hook when it answers, otherwise from the
    ''' translation table.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[SendNextLessonEmail] Is Null
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            ' Visibility for the next-lesson-email flag; Editor shows it in all modes.
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    ' Search mode gives the same True as other modes for this flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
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

#Region "_ServiceType.SendWithdrawalAndTransferToTeacherEmail"

    ''' <summary>
    ''' Mirrors the lookup's flag for emailing the teacher on withdrawal and transfer.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' An unlinked line reads False here, indistinguishable from the flag being off.
                Return Nothing
            Else
                Return obj.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the teacher withdrawal-and-transfer flag; the translation key matches the column
    ''' name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[SendWithdrawalAndTransferToTeacherEmail] Is Null
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            ' Under an Editor verdict the flag is always visible; only the hook can hide it.
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    ' Both outcomes are True, so the value of this flag never hides it in Search
                    ' mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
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

#Region "_ServiceType.SendNewApplicationToTeacherEmail"

    ''' <summary>
    ''' Mirrors the lookup's flag for emailing the teacher about a new application.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Nothing yields False for this Boolean when no service type is linked.
                Return Nothing
            Else
                Return obj.SendNewApplicationToTeacherEmail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the new-application teacher-email flag, hook then translation.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[SendNewApplicationToTeacherEmail] Is Null
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            ' Editor shows this flag in every mode; visibility does not depend on its value.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    ' The mode test has no effect since both branches return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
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

#Region "_ServiceType.SendResourceAssignedEmail"

    ''' <summary>
    ''' Mirrors the lookup's flag for sending an email when a resource is assigned.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' With no linked service type this flag reads False.
                Return Nothing
            Else
                Return obj.SendResourceAssignedEmail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the resource-assigned-email flag, hook first, translation fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[SendResourceAssignedEmail] Is Null
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            ' Visibility for the resource-assigned-email flag; Editor shows it in every mode.
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    ' Both outcomes are True, so ViewMode does not matter for this flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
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

#Region "_ServiceType.ResourceServiceType"

    ''' <summary>
    ''' Mirrors a nullable Guid reference from the service type to a related service type; being
    ''' nullable, it can report "no lookup" and "no reference" as null.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode a fixed Guid is parsed and returned, so the property is non-null
                ' at design time and the Search-mode check keeps the field visible.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Unlike the Boolean and numeric fields, Nothing stays null here because the type
                ' is Guid?.
                Return Nothing
            Else
                Return obj.ResourceServiceType
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the related service-type reference, from the label hook or the translation
    ''' table.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[ResourceServiceType] Is Null
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            ' Under an Editor verdict the reference is hidden in Search mode when null, and shown
            ' otherwise.
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' A null reference, whether from a missing lookup or an unset column,
                        ' hides the field in Search mode; any Guid value shows it.
                        If ServiceType_ResourceServiceType Is Nothing = True Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.AssignmentInfo"

    ''' <summary>
    ''' Mirrors a long text column; MaxLength 4000 on VSEditor caps the length an editor bound to it
    ''' accepts.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time sample is a readable placeholder text, so bound text areas show
                ' something in the designer.
                Return "(AssignmentInfo Value)"
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' An unlinked line returns Nothing, which the visibility check below treats as
                ' empty text.
                Return Nothing
            Else
                Return obj.AssignmentInfo
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the assignment text, hook first, translation fallback second.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[AssignmentInfo]=''
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            ' Under an Editor verdict the assignment text is hidden in Search mode when it is
            ' empty; other modes always show it.
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Because VB compares Nothing equal to "", a null text and an empty text
                        ' both hide the field; any non-empty text keeps it.
                        If ServiceType_AssignmentInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.ApplicationText"

    ''' <summary>
    ''' Mirrors the service type's application text, capped at 4000 characters by the VSEditor
    ''' attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationText Value)"
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Nothing is returned when no service type is linked; the visibility rule treats
                ' this as empty.
                Return Nothing
            Else
                Return obj.ApplicationText
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the application text, resolved from the label hook or the translation table.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[ApplicationText]=''
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            ' In Search mode under an Editor verdict the application text shows only when it holds
            ' text.
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Both Nothing and "" satisfy this comparison in VB, so either one hides
                        ' the field.
                        If ServiceType_ApplicationText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.AcceptedText"

    ''' <summary>
    ''' Mirrors the service type's accepted text, a long text column limited to 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AcceptedText Value)"
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' An unlinked line yields Nothing for this text.
                Return Nothing
            Else
                Return obj.AcceptedText
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the accepted text, hook first, then the translated string with an English
    ''' default.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return Result
        End Get
    End Property


    '    Visible
    'Value=[ViewMode] = 0
    'Expression=[ServiceType].[AcceptedText]=''
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            ' The Editor rule hides the accepted text in Search mode when it is empty and shows it
            ' in every other mode.
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Editor

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' A null text from a missing lookup compares equal to "" here and is
                        ' hidden like an empty one.
                        If ServiceType_AcceptedText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "_ServiceType.OfferAcceptanceInfo"

    ''' <summary>
    ''' Mirrors the offer-acceptance text from the linked service type, capped at 4000 characters;
    ''' only the value is exposed, with no label or visibility companion in this part of the class.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a readable sample text instead of reading the lookup.
                Return "(OfferAcceptanceInfo Value)"
            End If

            Dim obj As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If obj Is Nothing Then
                ' Without a linked service type the text is Nothing, not an empty string, so
                ' callers that concatenate or measure it must allow for null.
                Return Nothing
            Else
                ' Returned straight from the lookup with no trimming or formatting.
                Return obj.OfferAcceptanceInfo
            End If
        End Get
    End Property


#End Region
#End Region

End Class
