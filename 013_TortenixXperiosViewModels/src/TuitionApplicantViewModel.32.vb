' Exposes fields of the ServiceType_ServiceTypeLK lookup object on the applicant view model as
' read-only properties, so a view can bind to them next to the applicant's own data. Most fields
' have a value getter plus _Label and _Visible getters; MultiActivityAdultDiscount also has
' _Formatted, and StartDateOption has only its value getter. Each value getter checks
' Bootstrapper.IsDesignMode first, returns the Visual Basic default for its type when the lookup
' is Nothing, and otherwise reads the lookup member of the same name. Label, format and visibility
' getters first ask a user hook keyed by the full property name and fall back to built-in
' behaviour, and several visibility getters read the value getter. No property here keeps state,
' so each read recomputes from the current lookup reference and ViewMode.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel


#Region "Service Type LK Properties"

#Region "Multi Activity Adult Discount"

    ''' <summary>
    ''' Tagged with VSEditor naming tblServiceType and the MultiActivityAdultDiscount column. The
    ''' type is Single, so the Return Nothing branch below yields 0.0 rather than a missing value; a
    ''' null lookup and a stored zero discount look identical to callers.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            ' In design mode the getter returns 1 without reading ServiceType_ServiceTypeLK. Being
            ' nonzero, that value also passes the Display-mode zero test in the _Visible getter,
            ' so the field shows on a design surface.
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing converted to Single is 0.0, so this branch returns zero, not an empty
                ' value.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.MultiActivityAdultDiscount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text form of the discount. UserGetFormattedValue gets the first chance; only when it returns
    ''' False is the raw Single passed to String.Format, which uses the current culture, so 0.15
    ''' renders as 0.15 or 0,15 depending on the decimal separator.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim retVal As String = ""
            ' The hook key is the full property name with the ServiceType_ prefix. When the hook
            ' returns True, this getter returns retVal exactly as it stands after the call, so the
            ' hook is what has to fill it in.
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", retVal) = False Then
                ' With no lookup the value getter yields 0, so this fallback returns "0", not an
                ' empty string.
                Return String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount field. UserGetLabelDsc is keyed by the full property name, while
    ''' the language lookup uses the bare column name without the ServiceType_ prefix and carries a
    ''' literal caption as its second argument.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Two-layer rule: an explicit Hide or Show from UserCodeCheckVisibility wins outright,
    ''' Notspecified defers to ViewMode, and any other result hides the field. In Display mode a
    ''' discount of 0 hides it, including the 0 returned when the lookup is Nothing, while 0.1 shows
    ''' it; every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Comparing a Single with Nothing compares it with 0.0, so this is a
                            ' zero test rather than a null test.
                            If ServiceType_MultiActivityAdultDiscount = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any result outside the three named enum members falls through to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Multi Activity Discount MaxNo"

    ''' <summary>
    ''' Integer value of MultiActivityDiscountMaxNo from the lookup. As with the discount, a missing
    ''' lookup and a stored 0 both read as 0. This field has no _Formatted companion.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            ' Design mode returns 1, which keeps the field visible under the Display-mode zero
            ' test.
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing converted to Integer is 0.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.MultiActivityDiscountMaxNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook receives "ServiceType_MultiActivityDiscountMaxNo"; the language key is
    ''' "MultiActivityDiscountMaxNo". Changing either string changes which override or translation
    ''' is picked up.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same two-layer rule as the discount: Hide and Show from the hook decide outright. With
    ''' Notspecified in Display mode, a maximum of 3 shows the field and 0 hides it; other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Integer = Nothing is Integer = 0, so this hides zero, not only a
                            ' missing lookup.
                            If ServiceType_MultiActivityDiscountMaxNo = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Send Withdrawal Email"

    ''' <summary>
    ''' Boolean flag read from the lookup. Design mode and a missing lookup both give False, because
    ''' Nothing converts to False for Boolean.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Returns False; a caller cannot tell "no lookup" apart from a flag that is
                ' switched off.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.SendWithdrawalEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key keeps the ServiceType_ prefix; the language key and literal caption do not.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike the numeric and text fields, this flag has no Display-mode test. When the hook
    ''' returns Notspecified, the ViewMode Select has only Case Else, so the field shows in every
    ''' view mode even while the value is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Any ViewMode value lands here; the single-branch Select keeps the shape
                        ' shared with the visibility getters that do test Display mode.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Send Transfer Email"

    ''' <summary>
    ''' Boolean SendTransferEmail flag from the lookup. Design mode and a missing lookup both return
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing becomes False for a Boolean return.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.SendTransferEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "SendTransferEmail" language key when the hook declines with False.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Hook Hide or Show wins. With Notspecified the flag is shown in all view modes, since a
    ''' Boolean has no empty state that the Display test could use.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Send Next Lesson Email"

    ''' <summary>
    ''' Boolean SendNextLessonEmail flag from the lookup. False in design mode and when the lookup
    ''' is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Converted to False, the same as an unset flag.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.SendNextLessonEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved from the hook first, then from the language table under the unprefixed
    ''' key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other email flags: only an explicit Hide from the hook, or an unrecognised
    ''' result, hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Send Withdrawal And Transfer To Teacher Email"

    ''' <summary>
    ''' Boolean SendWithdrawalAndTransferToTeacherEmail flag, read fresh from the lookup on each
    ''' access. Design mode and a missing lookup give False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing converts to False here.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook key and language key differ only by the ServiceType_ prefix, and both must match
    ''' the names that consumers use.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always yields True here, whatever the flag value or view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Send Resource Assigned Email"

    ''' <summary>
    ''' Boolean SendResourceAssignedEmail flag from the lookup, False in design mode or without a
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Converted to False for the Boolean return type.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.SendResourceAssignedEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption comes from UserGetLabelDsc when it returns True, otherwise from XperiosLanguage
    ''' under "SendResourceAssignedEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Shown for Notspecified in every view mode; hidden only on Hide or an unlisted result.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Resource Service Type"

    ''' <summary>
    ''' Nullable Guid, so Return Nothing here really produces an empty value, unlike the Single and
    ''' Integer getters. HasValue separates a missing lookup from a set identifier.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a Nullable that holds a value, so the Display-mode HasValue test
            ' below shows the field in a designer.
            If Bootstrapper.IsDesignMode Then Return New System.Guid("00000000-0000-0000-0000-000000000000")
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' For Nullable(Of Guid), Nothing means no value, so HasValue is False.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.ResourceServiceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label lookup with the hook key "ServiceType_ResourceServiceType" and the language key
    ''' "ResourceServiceType".
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same two-layer rule, but the Display test uses HasValue instead of a zero comparison. A
    ''' missing lookup, or a lookup whose ResourceServiceType yields no value, hides the field in
    ''' Display mode; other modes show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' HasValue is read through the value getter, which recomputes from the
                            ' lookup on each access.
                            If ServiceType_ResourceServiceType.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Assignment Info"

    ''' <summary>
    ''' String column carrying MaxLength 4000 in its VSEditor tag. With no lookup the getter returns
    ''' a null reference rather than an empty string.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' Design mode returns a fixed non-empty string, so the Display test in the _Visible
            ' getter passes.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Returns a null String; the visibility check below still treats it as empty.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.AssignmentInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolved through the hook first, then the language table under "AssignmentInfo".
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Two-layer rule with an emptiness test for Display mode: an empty or missing text hides the
    ''' field there, and any text shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Visual Basic's = on strings treats Nothing as equal to "", so this
                            ' one check covers both an empty column and a null lookup.
                            If ServiceType_AssignmentInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Application Text"

    ''' <summary>
    ''' ApplicationText string, MaxLength 4000 in the VSEditor tag. Null when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            ' A fixed non-empty string in design mode keeps the field visible under the Display
            ' test.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.ApplicationText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key keeps the prefix; the language key is "ApplicationText".
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Hook Hide or Show wins. With Notspecified, Display mode hides the field when the text is
    ''' empty or null, and all other modes show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Null and "" both compare equal here, so a missing lookup hides the
                            ' field in Display mode.
                            If ServiceType_ApplicationText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Accepted Text"

    ''' <summary>
    ''' AcceptedText string from the lookup, null when there is no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            ' The design-mode string is non-empty, so Display-mode visibility stays True in a
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.AcceptedText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption from the hook if it returns True, otherwise from the language table under
    ''' "AcceptedText".
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same string rule: in Display mode "Welcome" shows the field, while "" or Nothing hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' String = "" is True for Nothing as well as for an empty string.
                            If ServiceType_AcceptedText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Offer Acceptance Info"

    ''' <summary>
    ''' OfferAcceptanceInfo string, MaxLength 4000 in the tag. Returns Nothing without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            ' A non-empty design-mode value, read without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.OfferAcceptanceInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "OfferAcceptanceInfo" language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Shown whenever the hook says Show. With Notspecified it hides in Display mode only for empty
    ''' or null text.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Covers the null lookup case too, through the string equality rule.
                            If ServiceType_OfferAcceptanceInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Withdrawal Email Text"

    ''' <summary>
    ''' WithdrawalEmailText string, MaxLength 4000 in the tag. Null when the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' A design-mode string that is non-empty, so the Display-mode check passes.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.WithdrawalEmailText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption through the hook, falling back to the "WithdrawalEmailText" language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The Display test uses empty-or-null text to hide the field; Edit and other modes show it for
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Nothing and "" are equal under =, so both hide the field here.
                            If ServiceType_WithdrawalEmailText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Direct Purchase"

    ''' <summary>
    ''' Boolean DirectPurchase flag from the lookup. False in design mode or when the lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing becomes False.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.DirectPurchase
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook may override the caption; otherwise the language table is asked for
    ''' "DirectPurchase".
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' No Display-mode test: Notspecified shows the flag in all view modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Use Offer Process"

    ''' <summary>
    ''' Boolean UseOfferProcess flag. False in design mode and without a lookup, the same as a
    ''' disabled flag.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Converted to False.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.UseOfferProcess
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption via the hook, else via the language key "UseOfferProcess".
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the hook returns Hide or a value outside the three handled members.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Progress Schedules"

    ''' <summary>
    ''' Boolean ProgressSchedules flag from the lookup, False by default in design mode and with no
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing yields False for Boolean.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.ProgressSchedules
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label with the hook key "ServiceType_ProgressSchedules" and the language key
    ''' "ProgressSchedules".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The flag is shown for Notspecified regardless of ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Progress Activities"

    ''' <summary>
    ''' Boolean ProgressActivities flag, read from the lookup on each access; False in design mode
    ''' or when no lookup is set.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Converted to False.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.ProgressActivities
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook supplies the text when it returns True; otherwise the "ProgressActivities" language
    ''' entry is used.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivities", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode for Notspecified, with no value test.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Progress Activities Automatically"

    ''' <summary>
    ''' Boolean ProgressActivitiesAutomatically flag, False in design mode and with no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing becomes False.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.ProgressActivitiesAutomatically
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook gets first say over the caption; the language key drops the ServiceType_ prefix.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same flag rule: only Hide or an unlisted result hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Progress Activities Reminder Period"

    ''' <summary>
    ''' Integer ProgressActivitiesReminderPeriod from the lookup. 0 both for a missing lookup and
    ''' for a stored zero.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Design mode returns 1, keeping the field visible under the Display zero test.
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing converted to Integer is 0.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.ProgressActivitiesReminderPeriod
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption from the hook or from the language key "ProgressActivitiesReminderPeriod".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Two-layer rule with a zero test in Display mode: a period of 7 shows the field and 0 hides
    ''' it; other modes show it for Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' A zero comparison, not a null check, because Integer cannot hold
                            ' Nothing.
                            If ServiceType_ProgressActivitiesReminderPeriod = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Progress Activities Time Limit"

    ''' <summary>
    ''' Byte ProgressActivitiesTimeLimit from the lookup. A missing lookup yields 0, the Byte
    ''' default.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            ' Design mode returns 1 without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing converted to Byte is 0.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.ProgressActivitiesTimeLimit
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook is tried first, then the "ProgressActivitiesTimeLimit" language entry.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other numeric fields, there is no Display-mode zero test here, so a time limit of
    ''' 0 is still shown when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Start Date Option"

    ''' <summary>
    ''' Byte StartDateOption from the lookup, exposed by this value getter alone, without the label
    ''' and visibility getters that the other fields carry.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing converted to Byte gives 0, so a missing lookup reads as option 0.
                Return Nothing
            Else
                Return ServiceType_ServiceTypeLK.StartDateOption
            End If
        End Get
    End Property

#End Region

#End Region

End Class
