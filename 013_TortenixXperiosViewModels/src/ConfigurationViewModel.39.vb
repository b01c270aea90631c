' Exposes read-only fields of the service type selected through
' PupilConsent4ServiceType_ServiceTypeLK, each with companion label, visibility and sometimes
' formatted-text properties for the UI. Each value getter returns a fixed placeholder in design
' mode. Otherwise it reads the lookup view model once and returns Nothing when no service type is
' selected, which gives False or zero for Boolean, Integer and Single. Label getters let
' UserGetLabelDsc supply the text before falling back to XperiosLanguage. Visibility getters ask
' UserCodeCheckVisibility first and decide by ViewMode only when it answers Notspecified.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Net.Http
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

Partial Public Class ConfigurationViewModel


#Region " PupilConsent4ServiceType (LK) "
#Region " PupilConsent4ServiceType_MultiActivityDiscountValue (Column) "

''' <summary>
''' Visibility for the discount value column. An explicit Hide or Show from UserCodeCheckVisibility
''' decides outright. With Notspecified, View mode hides the row when
''' PupilConsent4ServiceType_MultiActivityDiscountValue equals Nothing, the default of its type, and
''' every other mode shows it.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountValue_Visible() As Boolean
    Get
        ' The user-code check runs before ViewMode is looked at, so a Hide or Show answer
        ' overrides the mode-based rule in every mode.
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_MultiActivityDiscountValue")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    If PupilConsent4ServiceType_MultiActivityDiscountValue = Nothing Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        ' Reached only when the check returns a CheckVisibilityEnum value other than Hide, Show or
        ' Notspecified, so any such value hides the field.
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_MultiActivityAdultDiscount (Column) "

''' <summary>
''' Adult discount of the selected service type, typed Single. With no selected lookup, Return
''' Nothing yields 0, the same as a stored zero discount.
''' </summary>
<VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityAdultDiscount() As Single
    Get
        ' Design mode returns 1, a non-zero sample that the View-mode visibility rule does not
        ' hide.
        If Bootstrapper.IsDesignMode Then Return 1
        ' The lookup is read once into a local, so the null check and the member access use the
        ' same instance.
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.MultiActivityAdultDiscount
    End Get
End Property

''' <summary>
''' Text form of the adult discount. UserGetFormattedValue gets the first chance and writes into
''' xValue by reference. Only when it returns False does the code fall back to String.Format with
''' the current culture, so 0.25 becomes "0.25" or "0,25" depending on culture, and no selected
''' lookup gives "0".
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityAdultDiscount_Formatted As String
    Get
        Dim xValue As String = ""
        If UserGetFormattedValue("PupilConsent4ServiceType_MultiActivityAdultDiscount", xValue) = False Then xValue = String.Format("{0}", PupilConsent4ServiceType_MultiActivityAdultDiscount)
        Return xValue
    End Get
End Property

''' <summary>
''' Caption for the adult discount column. The override is asked with the prefixed property name.
''' The language fallback uses the bare column name as key and passes the readable text as the
''' second argument.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityAdultDiscount_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_MultiActivityAdultDiscount", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
        Return xValue
    End Get
End Property

''' <summary>
''' In View mode a discount of 0, including the 0 returned when no service type is selected,
''' compares equal to Nothing and hides the field, while 0.25 shows it. Edit and other modes show it
''' regardless of value.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_MultiActivityAdultDiscount")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    ' Reading the value here runs the full getter, including the lookup read and
                    ' the design-mode placeholder.
                    If PupilConsent4ServiceType_MultiActivityAdultDiscount = Nothing Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_MultiActivityDiscountMaxNo (Column) "

''' <summary>
''' Maximum count for the multi-activity discount, typed Integer. Design mode gives 1, and no
''' selected lookup gives 0 through Return Nothing.
''' </summary>
<VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountMaxNo() As Integer
    Get
        If Bootstrapper.IsDesignMode Then Return 1
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.MultiActivityDiscountMaxNo
    End Get
End Property


''' <summary>
''' Label for the max-number column. The override key is the prefixed property name and the fallback
''' key is MultiActivityDiscountMaxNo.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountMaxNo_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_MultiActivityDiscountMaxNo", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
        Return xValue
    End Get
End Property

''' <summary>
''' Hidden in View mode when the maximum is 0, for example when no lookup is selected; a value of 3
''' shows it. Other modes ignore the value.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountMaxNo_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_MultiActivityDiscountMaxNo")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    ' For an Integer, comparing with Nothing is comparing with 0.
                    If PupilConsent4ServiceType_MultiActivityDiscountMaxNo = Nothing Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_SendWithdrawalEmail (Column) "

''' <summary>
''' Withdrawal-email flag of the selected service type. Design mode and a missing lookup both return
''' False, so callers cannot tell "not selected" from "switched off".
''' </summary>
<VSEditor("tblServiceType", "SendWithdrawalEmail")>
Public ReadOnly Property PupilConsent4ServiceType_SendWithdrawalEmail() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.SendWithdrawalEmail
    End Get
End Property


''' <summary>
''' Label for the withdrawal-email flag, with the user override first and then the language key
''' SendWithdrawalEmail.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendWithdrawalEmail_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_SendWithdrawalEmail", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
        Return xValue
    End Get
End Property

''' <summary>
''' Boolean columns have no emptiness test. With Notspecified the Select has only Case Else, so the
''' field is visible in every view mode, including View when the flag is False.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendWithdrawalEmail_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_SendWithdrawalEmail")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        ' Only reached for check results outside Hide, Show and Notspecified.
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_SendTransferEmail (Column) "

''' <summary>
''' Transfer-email flag read from the lookup. It is False in design mode and when no service type is
''' selected.
''' </summary>
<VSEditor("tblServiceType", "SendTransferEmail")>
Public ReadOnly Property PupilConsent4ServiceType_SendTransferEmail() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.SendTransferEmail
    End Get
End Property


''' <summary>
''' Label falls back to the language key SendTransferEmail when UserGetLabelDsc returns False.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendTransferEmail_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_SendTransferEmail", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
        Return xValue
    End Get
End Property

''' <summary>
''' Visible in all modes unless user code answers Hide or an unlisted value. A False flag is still
''' shown because this column has no View-mode emptiness rule.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendTransferEmail_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_SendTransferEmail")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_SendNextLessonEmail (Column) "

''' <summary>
''' Next-lesson-email flag from the lookup; Return Nothing converts to False for a Boolean.
''' </summary>
<VSEditor("tblServiceType", "SendNextLessonEmail")>
Public ReadOnly Property PupilConsent4ServiceType_SendNextLessonEmail() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.SendNextLessonEmail
    End Get
End Property


''' <summary>
''' Label falls back to the language key SendNextLessonEmail.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendNextLessonEmail_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_SendNextLessonEmail", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
        Return xValue
    End Get
End Property

''' <summary>
''' Decision table: Hide gives False, Show gives True, Notspecified gives True whatever ViewMode is,
''' and any other result gives False.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendNextLessonEmail_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_SendNextLessonEmail")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_SendWithdrawalAndTransferToTeacherEmail (Column) "

''' <summary>
''' Flag for the withdrawal and transfer email to the teacher, read from the lookup. It is False
''' when nothing is selected and in the designer.
''' </summary>
<VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
Public ReadOnly Property PupilConsent4ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.SendWithdrawalAndTransferToTeacherEmail
    End Get
End Property


''' <summary>
''' The override key and the fallback key differ only by the PupilConsent4ServiceType_ prefix.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_SendWithdrawalAndTransferToTeacherEmail", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
        Return xValue
    End Get
End Property

''' <summary>
''' Shown in every mode unless user code hides it or returns an unlisted enum value.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_SendWithdrawalAndTransferToTeacherEmail")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_SendResourceAssignedEmail (Column) "

''' <summary>
''' Resource-assigned-email flag from the lookup, with the same False defaults as the other Boolean
''' columns.
''' </summary>
<VSEditor("tblServiceType", "SendResourceAssignedEmail")>
Public ReadOnly Property PupilConsent4ServiceType_SendResourceAssignedEmail() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.SendResourceAssignedEmail
    End Get
End Property


''' <summary>
''' Label falls back to the language key SendResourceAssignedEmail.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendResourceAssignedEmail_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_SendResourceAssignedEmail", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
        Return xValue
    End Get
End Property

''' <summary>
''' Follows the same always-visible rule as the other Boolean flags when user code does not decide.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_SendResourceAssignedEmail_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_SendResourceAssignedEmail")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_ResourceServiceType (Column) "

''' <summary>
''' Nullable Guid from the lookup. Unlike the value-type columns, Return Nothing here yields a Guid?
''' with no value, so "no service type selected" stays distinguishable from any real id.
''' </summary>
<VSEditor("tblServiceType", "ResourceServiceType")>
Public ReadOnly Property PupilConsent4ServiceType_ResourceServiceType() As Guid?
    Get
        ' Design mode returns a parsed fixed Guid, so HasValue is True and the View-mode rule
        ' shows the field in the designer.
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.ResourceServiceType
    End Get
End Property


''' <summary>
''' Label falls back to the language key ResourceServiceType.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ResourceServiceType_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_ResourceServiceType", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
        Return xValue
    End Get
End Property

''' <summary>
''' For the nullable Guid, View mode tests HasValue instead of comparing with Nothing. A result with
''' no value hides the field, and any Guid value shows it.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ResourceServiceType_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_ResourceServiceType")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    If PupilConsent4ServiceType_ResourceServiceType.HasValue = False Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_AssignmentInfo (Column) "

''' <summary>
''' Assignment info text, tagged with MaxLength 4000 for tblServiceType. It returns Nothing when no
''' service type is selected and a bracketed placeholder in design mode.
''' </summary>
<VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
Public ReadOnly Property PupilConsent4ServiceType_AssignmentInfo() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        ' The lookup's text is returned as is, with no trimming or length check here.
        Return xLk.AssignmentInfo
    End Get
End Property

''' <summary>
''' Label falls back to the language key AssignmentInfo.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_AssignmentInfo_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_AssignmentInfo", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
        Return xValue
    End Get
End Property

''' <summary>
''' In View mode the text is compared with "" using VB string equality, which treats Nothing as
''' equal to "". A missing lookup and an empty text both hide the field, but a single space would
''' still show it.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_AssignmentInfo_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_AssignmentInfo")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    ' The design-mode placeholder is non-empty, so this test never hides the field
                    ' in the designer.
                    If PupilConsent4ServiceType_AssignmentInfo = "" Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_ApplicationText (Column) "

''' <summary>
''' Application text from the lookup, with the same Nothing and placeholder handling as the
''' assignment info.
''' </summary>
<VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
Public ReadOnly Property PupilConsent4ServiceType_ApplicationText() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.ApplicationText
    End Get
End Property

''' <summary>
''' Label falls back to the language key ApplicationText.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ApplicationText_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_ApplicationText", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
        Return xValue
    End Get
End Property

''' <summary>
''' Hidden in View mode when the text is Nothing or empty. Other modes show it even when blank.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ApplicationText_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_ApplicationText")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    If PupilConsent4ServiceType_ApplicationText = "" Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_AcceptedText (Column) "

''' <summary>
''' Accepted text from the lookup. It is Nothing without a selected service type and a bracketed
''' placeholder in design mode.
''' </summary>
<VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
Public ReadOnly Property PupilConsent4ServiceType_AcceptedText() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.AcceptedText
    End Get
End Property

''' <summary>
''' Label falls back to the language key AcceptedText.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_AcceptedText_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_AcceptedText", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
        Return xValue
    End Get
End Property

''' <summary>
''' Same string rule: View mode hides a Nothing or empty text, and every other mode shows it.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_AcceptedText_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_AcceptedText")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    If PupilConsent4ServiceType_AcceptedText = "" Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_OfferAcceptanceInfo (Column) "

''' <summary>
''' Offer acceptance info text from the lookup, tagged with MaxLength 4000 like the other long-text
''' columns.
''' </summary>
<VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
Public ReadOnly Property PupilConsent4ServiceType_OfferAcceptanceInfo() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.OfferAcceptanceInfo
    End Get
End Property

''' <summary>
''' Label falls back to the language key OfferAcceptanceInfo.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_OfferAcceptanceInfo_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_OfferAcceptanceInfo", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
        Return xValue
    End Get
End Property

''' <summary>
''' In View mode, Nothing and "" both compare equal to "" and hide the field; any other text shows
''' it.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_OfferAcceptanceInfo_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_OfferAcceptanceInfo")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    If PupilConsent4ServiceType_OfferAcceptanceInfo = "" Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_WithdrawalEmailText (Column) "

''' <summary>
''' Withdrawal email text from the lookup, separate from the SendWithdrawalEmail flag. This getter
''' does not consult that flag.
''' </summary>
<VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
Public ReadOnly Property PupilConsent4ServiceType_WithdrawalEmailText() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.WithdrawalEmailText
    End Get
End Property

''' <summary>
''' Label falls back to the language key WithdrawalEmailText.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_WithdrawalEmailText_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_WithdrawalEmailText", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
        Return xValue
    End Get
End Property

''' <summary>
''' View mode hides an empty or missing text, and other modes show the field unconditionally.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_WithdrawalEmailText_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_WithdrawalEmailText")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case PageViewModeEnum.View
                    If PupilConsent4ServiceType_WithdrawalEmailText = "" Then Return False
                    Return True

                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_DirectPurchase (Column) "

''' <summary>
''' Direct-purchase flag from the lookup, False when nothing is selected or in the designer.
''' </summary>
<VSEditor("tblServiceType", "DirectPurchase")>
Public ReadOnly Property PupilConsent4ServiceType_DirectPurchase() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.DirectPurchase
    End Get
End Property


''' <summary>
''' Label falls back to the language key DirectPurchase.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_DirectPurchase_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_DirectPurchase", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
        Return xValue
    End Get
End Property

''' <summary>
''' With Notspecified the field is visible in every mode, because only Case Else is present.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_DirectPurchase_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_DirectPurchase")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_UseOfferProcess (Column) "

''' <summary>
''' Offer-process flag from the lookup, with the same False defaults.
''' </summary>
<VSEditor("tblServiceType", "UseOfferProcess")>
Public ReadOnly Property PupilConsent4ServiceType_UseOfferProcess() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.UseOfferProcess
    End Get
End Property


''' <summary>
''' Label falls back to the language key UseOfferProcess.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_UseOfferProcess_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_UseOfferProcess", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
        Return xValue
    End Get
End Property

''' <summary>
''' Visible in all modes unless user code hides it or returns a value outside the three listed ones.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_UseOfferProcess_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_UseOfferProcess")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_ProgressSchedules (Column) "

''' <summary>
''' Progress-schedules flag from the lookup.
''' </summary>
<VSEditor("tblServiceType", "ProgressSchedules")>
Public ReadOnly Property PupilConsent4ServiceType_ProgressSchedules() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.ProgressSchedules
    End Get
End Property


''' <summary>
''' Label falls back to the language key ProgressSchedules.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ProgressSchedules_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_ProgressSchedules", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
        Return xValue
    End Get
End Property

''' <summary>
''' Boolean column, so no View-mode emptiness test applies; Notspecified always shows it.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ProgressSchedules_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressSchedules")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_ProgressActivities (Column) "

''' <summary>
''' Progress-activities flag from the lookup. It does not read the ProgressActivitiesAutomatically
''' flag.
''' </summary>
<VSEditor("tblServiceType", "ProgressActivities")>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivities() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.ProgressActivities
    End Get
End Property


''' <summary>
''' Label falls back to the language key ProgressActivities.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivities_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_ProgressActivities", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
        Return xValue
    End Get
End Property

''' <summary>
''' Same visibility outcome as the other flags: Show or Notspecified gives True.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivities_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressActivities")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_ProgressActivitiesAutomatically (Column) "

''' <summary>
''' Flag for progressing activities automatically, read from the lookup and False when nothing is
''' selected.
''' </summary>
<VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesAutomatically() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.ProgressActivitiesAutomatically
    End Get
End Property


''' <summary>
''' Label falls back to the language key ProgressActivitiesAutomatically.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesAutomatically_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_ProgressActivitiesAutomatically", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
        Return xValue
    End Get
End Property

''' <summary>
''' Shown in every mode unless UserCodeCheckVisibility returns Hide or an unlisted value.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesAutomatically_Visible() As Boolean
    Get
        Dim xVisbilityCheck = UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressActivitiesAutomatically")
        If xVisbilityCheck = CheckVisibilityEnum.Hide Then Return False
        If xVisbilityCheck = CheckVisibilityEnum.Show Then Return True
        If xVisbilityCheck = CheckVisibilityEnum.Notspecified Then
            Select Case ViewMode
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Get
End Property

#End Region
#Region " PupilConsent4ServiceType_ProgressActivitiesReminderPeriod (Column) "

''' <summary>
''' Reminder period for activity progression, typed Integer. Design mode gives 1, and no selected
''' lookup gives 0 through Return Nothing, so an unset lookup looks like a zero period.
''' </summary>
<VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesReminderPeriod() As Integer
    Get
        If Bootstrapper.IsDesignMode Then Return 1
        Dim xLk As LKServiceTypeViewModel = PupilConsent4ServiceType_ServiceTypeLK
        If xLk Is Nothing Then Return Nothing
        Return xLk.ProgressActivitiesReminderPeriod
    End Get
End Property


''' <summary>
''' Label for the reminder period. The override uses the prefixed name, and the fallback uses the
''' language key ProgressActivitiesReminderPeriod.
''' </summary>
Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesReminderPeriod_Label() As String
    Get
        Dim xValue As String = ""
        If UserGetLabelDsc("PupilConsent4ServiceType_ProgressActivitiesReminderPeriod", xValue) = False Then xValue = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
        Return xValue
    End Get
End Property


#End Region
#End Region

End Class
