' Exposes read-only service type fields on a booking line. Each value is read from the
' ServiceType_ServiceTypeLK lookup with null-conditional access, so a missing lookup gives False,
' 0 or Nothing instead of throwing. Each value has companion properties: a _Label that asks
' UserGetLabelDsc first and falls back to XperiosLanguage when that returns False, a _Formatted on
' some fields that asks UserGetFormattedValue first, and a _Visible that asks
' UserCodeCheckVisibility first. When that hook answers Notspecified, View mode hides fields whose
' value is empty, zero or Nothing, and other view modes show them. In design mode the value
' getters return fixed placeholders and never touch the lookup, and no property stores state, so
' every read recomputes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

#Region "ServiceType"

    ''' <summary>
    ''' Visibility of the note-of-interest area. A Hide or Show answer from the user-code hook is
    ''' final. Only Notspecified falls through to the default rule, and any other enum value hides
    ''' the area.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Default rule: in View mode an area whose value is Nothing is hidden because
                    ' there is nothing to display. In every other view mode it is shown whatever
                    ' its value.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.ServiceType_NoteOfInterestArea Is Nothing Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the looked-up service type. If(...?.Prop, False) turns a missing
    ''' ServiceType_ServiceTypeLK into False, so bindings never see a null reference or a Nothing
    ''' Boolean.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            ' Design mode short-circuits before the lookup is touched, so the designer never
            ' depends on loaded data.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that returns True, and its out value is returned
    ''' as is. Only a False result sends the lookup to XperiosLanguage, with the field key and the
    ''' English wording as the second argument. Every _Label property below follows this order.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", out) = False Then
                out = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state to test, so with Notspecified this returns True in every view
    ''' mode. Only the hook can hide it, by answering Hide or any value other than Show and
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character discount code, capped by MaxLength 1 on the attribute. A String needs no If
    ''' default, so a missing lookup simply yields Nothing. The design-time placeholder is N.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "N"
            Else
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountType
            End If
        End Get
    End Property


    ''' <summary>
    ''' Display text for the discount code, unless UserGetFormattedValue supplies its own text
    ''' first.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim out As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountType", out) = False Then
                ' Nothing is handled before the Select Case, so a missing lookup yields an empty
                ' string rather than a word.
                If Me.ServiceType_MultiActivityDiscountType Is Nothing Then
                    out = ""
                Else
                    ' Worked cases: P gives Percentage, V gives Value and N gives None. An empty
                    ' string or any other letter, such as X, falls to Case Else and gives an empty
                    ' string.
                    Select Case Me.ServiceType_MultiActivityDiscountType
                        Case "N" : out = "None"
                        Case "P" : out = "Percentage"
                        Case "V" : out = "Value"
                        Case Else : out = ""
                    End Select
                End If
            End If
            Return out
        End Get
    End Property


    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountType", out) = False Then
                out = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the discount-type field itself, as opposed to its individual choices below.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB's string = treats Nothing as equal to "", so both an unset code and a
                        ' missing lookup hide the field in View mode.
                        If Me.ServiceType_MultiActivityDiscountType = "" Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the None choice alone. Notspecified shows it in every view mode without
    ''' looking at the current code, so a single choice can be hidden only through the hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Percentage choice: shown unless the hook answers Hide or an unrecognised
    ''' value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Value choice. The three choice properties are independent, so hiding one
    ''' leaves the other two visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single read from the lookup, defaulting to 0 when the lookup is missing. The 1.0 design
    ''' placeholder is non-zero, so the View-mode zero test further down would not hide it.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountValue, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback formatting is String.Format with {0}, which uses the current culture. For
    ''' example, 2.5 renders as 2.5 or 2,5 depending on the decimal separator, and a whole value
    ''' such as 1.0 renders as 1 with no decimals.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim out As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", out) = False Then
                out = String.Format("{0}", Me.ServiceType_MultiActivityDiscountValue)
            End If
            Return out
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", out) = False Then
                out = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the discount value field.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Exact equality with 0.0. A stored 0, or a missing lookup that reads as
                        ' 0, hides the field in View mode, while any non-zero amount such as 0.01
                        ' shows it.
                        If Me.ServiceType_MultiActivityDiscountValue = 0.0 Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adult discount amount, read from the lookup with the same 0 default and 1.0 design
    ''' placeholder as the discount value.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same culture-dependent {0} fallback as the discount value. A hook result that returns True
    ''' bypasses it entirely.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim out As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", out) = False Then
                out = String.Format("{0}", Me.ServiceType_MultiActivityAdultDiscount)
            End If
            Return out
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", out) = False Then
                out = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the adult discount field.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode a zero adult discount is hidden, and so is a missing
                        ' lookup, because that reads as 0.
                        If Me.ServiceType_MultiActivityAdultDiscount = 0.0 Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer count from the lookup. If(...?.MultiActivityDiscountMaxNo, 0) makes a missing lookup
    ''' read as 0, and design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo, 0)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label for the maximum-count field, resolved in the same hook-then-language order as the
    ''' other labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", out) = False Then
                out = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the maximum-count field.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Comparing an Integer to Nothing in VB compares it with 0. So in View
                        ' mode a maximum of 0, or a missing lookup, hides the field, and 1 or more
                        ' shows it.
                        If Me.ServiceType_MultiActivityDiscountMaxNo = Nothing Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Withdrawal-email flag. A missing lookup reads as False, and design mode also returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.SendWithdrawalEmail, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the SendWithdrawalEmail language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendWithdrawalEmail", out) = False Then
                out = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Boolean field, so Notspecified shows it in every view mode, even when the flag is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Transfer-email flag, with the same False default when the lookup is missing or in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.SendTransferEmail, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the SendTransferEmail language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendTransferEmail", out) = False Then
                out = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Always visible under Notspecified, because there is no emptiness test for a Boolean.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Next-lesson-email flag, with False as the default for a missing lookup and for design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.SendNextLessonEmail, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the SendNextLessonEmail language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendNextLessonEmail", out) = False Then
                out = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook answers Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for the combined withdrawal-and-transfer email to the teacher, kept separate from the
    ''' two individual email flags above.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the SendWithdrawalAndTransferToTeacherEmail
    ''' language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", out) = False Then
                out = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule: only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resource-assigned-email flag, with a False default for a missing lookup and for design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.SendResourceAssignedEmail, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the SendResourceAssignedEmail language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", out) = False Then
                out = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visible under Notspecified regardless of view mode or flag value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid passed straight through from the lookup. It is Nothing when the lookup is
    ''' missing or holds no value.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time result is a parsed Guid that has a value, so the Is Nothing test
                ' in the visibility rule below does not hide it.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ServiceType_ServiceTypeLK?.ResourceServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_ResourceServiceType", out) = False Then
                out = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the resource service type field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Is Nothing on a Guid? is true only when no value is present. Any
                        ' assigned Guid keeps the field visible in View mode.
                        If Me.ServiceType_ResourceServiceType Is Nothing Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long free-text field, with MaxLength 4000 on the attribute. A missing lookup passes through
    ''' as Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a bracketed placeholder naming the field instead of real text.
                Return "(AssignmentInfo Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.AssignmentInfo
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_AssignmentInfo", out) = False Then
                out = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the assignment info text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An empty or Nothing text hides the field in View mode, because VB's =
                        ' treats Nothing as "". A text holding only spaces is not equal to "", so
                        ' it stays visible.
                        If Me.ServiceType_AssignmentInfo = "" Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Application text, read the same way as the other long texts: passed through, capped at 4000
    ''' on the attribute, with a bracketed placeholder in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.ApplicationText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the ApplicationText language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_ApplicationText", out) = False Then
                out = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the application text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode only when the text is Nothing or empty. Other view
                        ' modes show it even when it is blank.
                        If Me.ServiceType_ApplicationText = "" Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Accepted text from the lookup, or Nothing when the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.AcceptedText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the AcceptedText language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_AcceptedText", out) = False Then
                out = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the accepted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' View mode hides it when it is empty or Nothing, the same test as the
                        ' other texts.
                        If Me.ServiceType_AcceptedText = "" Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Offer acceptance info text from the lookup, with a bracketed placeholder in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the OfferAcceptanceInfo language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", out) = False Then
                out = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the offer acceptance info.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An unset text hides the field in View mode. Once any non-empty text is
                        ' stored, it shows.
                        If Me.ServiceType_OfferAcceptanceInfo = "" Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Withdrawal email body text. It is read independently of the SendWithdrawalEmail flag, so a
    ''' text can exist while that flag is False.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.WithdrawalEmailText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the WithdrawalEmailText language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_WithdrawalEmailText", out) = False Then
                out = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the withdrawal email text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' View mode hides an empty or Nothing text. Other view modes show it even
                        ' when it is blank.
                        If Me.ServiceType_WithdrawalEmailText = "" Then Return False

                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Direct-purchase flag, which reads as False for a missing lookup and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.DirectPurchase, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the DirectPurchase language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_DirectPurchase", out) = False Then
                out = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Boolean visibility: with Notspecified it is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Offer-process flag, which reads as False for a missing lookup and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK?.UseOfferProcess, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by the hook first, then by the UseOfferProcess language key with its English
    ''' wording.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim out As String = ""
            If Me.UserGetLabelDsc("ServiceType_UseOfferProcess", out) = False Then
                out = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return out
        End Get
    End Property

#End Region

End Class
