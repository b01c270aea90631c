' Exposes the settings of the group's service-type lookup as read-only view-model properties for
' binding. Each value property checks Bootstrapper.IsDesignMode first and returns a placeholder
' there; otherwise it reads ServiceType_ServiceTypeLK and falls back to 0, False or Nothing when
' that lookup is Nothing. Most settings also get a _Label property and a _Visible property, and
' the two Single discounts get a _Formatted property. Each of these first asks a user hook
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) keyed by the property name,
' and uses its built-in default only when the hook gives no answer. No property caches anything,
' so each read reflects the lookup's state at that moment.
Imports Tortenix.Xperios.Core

Partial Public Class GroupViewModel
    Implements Tortenix.Xperios.ViewModels.IPupilActivityParentViewModel
    Implements Tortenix.Xperios.ViewModels.IActivityServiceViewModel


#Region "ServiceType"




#Region "Multi Activity Discount Type"
    ''' <summary>
    ''' These three Visible properties have no matching value property and no view-mode rule. When
    ''' the hook returns Notspecified they show in every mode, unlike the value-backed fields below
    ''' that can hide when empty during enquiry.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' The string passed to UserCodeCheckVisibility is the key the hook matches on.
            ' Throughout this region it is "ServiceType_" plus the setting name, so renaming a
            ' property without changing its key string leaves existing hook rules attached to the
            ' old key.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            ' Reached only when the hook returns a value other than the three handled cases, in
            ' which case the option is hidden.
            Return False

        End Get
    End Property
    ''' <summary>
    ''' Same three-way rule as the None option, with its own key, so the hook can hide the
    ''' percentage choice while keeping the others visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False

        End Get
    End Property
    ''' <summary>
    ''' This key differs from "ServiceType_MultiActivityDiscountValue" used by the numeric field
    ''' below. A hook rule for one therefore does not affect the other, even though the names are
    ''' close.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "MultiActivityDiscountValue"
    ''' <summary>
    ''' Returns the lookup's discount value as a Single. A missing lookup gives 0, which the Visible
    ''' rule below treats as empty. The VSEditor attribute records the table name and column name
    ''' this property is tied to.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")> Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' The design-mode check comes before the lookup is read, so a designer surface gets
            ' 1.0 without the lookup being touched at all.
            If Bootstrapper.IsDesignMode Then Return 1.0
            ' The lookup is read once into a local, so the null test and the member read use the
            ' same object within this getter.
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return 0
            Else
                Return s.MultiActivityDiscountValue
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gives the display text for the discount value, letting UserGetFormattedValue override it.
    ''' Without an override the Single is turned to text by interpolation, which uses the current
    ''' culture. For example, 12.5 becomes "12.5" under a culture with a dot separator and "12,5"
    ''' under one with a comma.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim retValue = ""
            ' When UserGetFormattedValue returns True, whatever retValue holds after the call is
            ' returned unchanged, so the hook alone decides the text in that case.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", retValue) = False Then
                retValue = $"{ServiceType_MultiActivityDiscountValue}"
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Label lookup order: the UserGetLabelDsc hook first, then the language table. The second
    ''' argument to GetLanguageString is the English text used when the table has no entry for the
    ''' key.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", retValue) = False Then
                ' The language key is the bare setting name without the "ServiceType_" prefix that
                ' the hook key carries, so the two lookups are matched on different strings.
                retValue = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Visible rule for numeric fields: Hide and Show from the hook win. With Notspecified, the
    ''' field is hidden only in Insert_EnquiryMode when the value is 0. For example, a value of 15
    ''' in enquiry mode shows, 0 in enquiry mode hides, and 0 in any other mode shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        ' A zero here also covers a missing lookup, because the value property
                        ' returns 0 when ServiceType_ServiceTypeLK is Nothing. In enquiry mode,
                        ' then, an unloaded service type hides the field.
                        If ServiceType_MultiActivityDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "MultiActivityAdultDiscount"
    ''' <summary>
    ''' Same shape as MultiActivityDiscountValue: a Single from the lookup, 0 when the lookup is
    ''' missing, and 1.0 in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")> Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return 0
            Else
                Return s.MultiActivityAdultDiscount
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to current-culture interpolation of the Single when the hook does not supply
    ''' text. A value of 7.5 gives "7.5" or "7,5" depending on the culture.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim retValue = ""
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", retValue) = False Then
                retValue = $"{ServiceType_MultiActivityAdultDiscount}"
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' The hook key keeps the "ServiceType_" prefix, while the language key and its English default
    ''' do not.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' In enquiry mode with no hook decision this field hides at 0 and shows at any other value,
    ''' including negative ones, because the test is an equality check against 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        If ServiceType_MultiActivityAdultDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "MultiActivityDiscountMaxNo"
    ''' <summary>
    ''' An Integer setting that has no _Formatted property, unlike the two Single discounts above.
    ''' Callers display the raw number or format it themselves.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")> Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            ' The design-mode placeholder is 1, which is non-zero, so in the designer the Visible
            ' rule below does not hide the field on account of its value.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return 0
            Else
                Return s.MultiActivityDiscountMaxNo
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Numeric Visible rule again: only the combination of Notspecified, Insert_EnquiryMode and a
    ''' value of 0 hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        ' For example, a maximum of 3 shows in enquiry mode, while 0, or a missing
                        ' lookup, hides it there.
                        If ServiceType_MultiActivityDiscountMaxNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "SendWithdrawalEmail"
    ''' <summary>
    ''' A Boolean flag from the lookup. Both design mode and a missing lookup give False, so a view
    ''' cannot tell an unloaded service type from a flag that is switched off.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")> Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.SendWithdrawalEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim retValue = ""
            ' Standard label fallback: the hook text if the hook answers, otherwise the language
            ' string for "SendWithdrawalEmail" with an English default.
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' For Boolean flags, Notspecified yields True in both view modes, so a False flag stays
    ''' visible during enquiry. The numeric and text fields, by contrast, can hide when empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the view mode does not
                    ' affect this flag's visibility.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "SendTransferEmail"
    ''' <summary>
    ''' Boolean flag read the same way as SendWithdrawalEmail. False is returned for design mode and
    ''' for a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")> Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.SendTransferEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Visible only through the hook, or by default. No value-based hiding applies to this flag in
    ''' any mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "SendNextLessonEmail"
    ''' <summary>
    ''' Boolean flag from the lookup. False is returned in design mode and when
    ''' ServiceType_ServiceTypeLK is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")> Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.SendNextLessonEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' As with the other Boolean flags, Notspecified shows the field whether or not the view is in
    ''' enquiry mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "SendWithdrawalAndTransferToTeacherEmail"
    ''' <summary>
    ''' Boolean flag from the lookup, with the same False fallbacks as the other Send… flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")> Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim retValue = ""
            ' The hook key and the language key both use this setting's full name; the English
            ' fallback splits it into words.
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return retValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "SendResourceAssignedEmail"
    ''' <summary>
    ''' Boolean flag from the lookup. Design mode and a missing lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")> Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.SendResourceAssignedEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Only a Hide answer from the hook, or a value outside the three handled cases, makes this
    ''' flag invisible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "ResourceServiceType"
    ''' <summary>
    ''' A nullable Guid. Nothing is returned when the lookup is missing, and also when the lookup's
    ''' own ResourceServiceType carries no value, so callers must check HasValue before using it.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")> Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            ' In design mode a parsed GUID is returned rather than Nothing, so the designer sees a
            ' value that has HasValue set.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return Nothing
            Else
                Return s.ResourceServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Visible rule for the nullable reference. In enquiry mode with no hook decision, the field
    ''' hides when the value is Nothing and shows otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        ' Is Nothing on a Guid? is True when it has no value. For example, a
                        ' missing lookup or an unset reference hides the field in enquiry mode,
                        ' while any stored GUID shows it.
                        If ServiceType_ResourceServiceType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "AssignmentInfo"
    ''' <summary>
    ''' A text setting. The VSEditor attribute also records MaxLength 4000. A missing lookup gives
    ''' Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)> Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' The design-mode placeholder names the setting in parentheses, so in a designer each
            ' text field shows which property it is bound to.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            Dim s = ServiceType_ServiceTypeLK

            If s Is Nothing Then
                Return Nothing
            Else
                Return s.AssignmentInfo

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Visible rule for text fields. In enquiry mode with no hook decision, the field hides when
    ''' the text is empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        ' VB string equality treats Nothing as equal to "", so both a missing
                        ' lookup and an empty stored text hide the field in enquiry mode.
                        If ServiceType_AssignmentInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "ApplicationText"
    ''' <summary>
    ''' Text setting with MaxLength 4000. Nothing is returned when ServiceType_ServiceTypeLK is
    ''' missing.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)> Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            Dim s = ServiceType_ServiceTypeLK

            If s Is Nothing Then
                Return Nothing
            Else
                Return s.ApplicationText

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Same text rule as AssignmentInfo: only Notspecified together with Insert_EnquiryMode and
    ''' empty text hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        ' Nothing and "" both match here under VB string comparison, so the field
                        ' hides in enquiry mode until the lookup supplies non-empty text.
                        If ServiceType_ApplicationText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "AcceptedText"
    ''' <summary>
    ''' Text setting with MaxLength 4000. Design mode returns its own named placeholder, and a
    ''' missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)> Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            Dim s = ServiceType_ServiceTypeLK

            If s Is Nothing Then
                Return Nothing
            Else
                Return s.AcceptedText

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' In enquiry mode with no hook decision, this field shows only when the accepted text is
    ''' non-empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        If ServiceType_AcceptedText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "OfferAcceptanceInfo"
    ''' <summary>
    ''' Text setting with MaxLength 4000, read from the lookup with the same Nothing fallback as the
    ''' other text fields.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)> Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            Dim s = ServiceType_ServiceTypeLK

            If s Is Nothing Then
                Return Nothing
            Else
                Return s.OfferAcceptanceInfo

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Empty or missing text hides the field in enquiry mode. In other modes Notspecified shows it
    ''' regardless of content.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        If ServiceType_OfferAcceptanceInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "WithdrawalEmailText"
    ''' <summary>
    ''' Text setting with MaxLength 4000. It has no code tie to the SendWithdrawalEmail flag here,
    ''' so each is shown or hidden by its own key.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)> Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            Dim s = ServiceType_ServiceTypeLK

            If s Is Nothing Then
                Return Nothing
            Else
                Return s.WithdrawalEmailText

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return retValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        ' An empty or missing withdrawal text hides the field in enquiry mode,
                        ' even when SendWithdrawalEmail is True, because the two Visible checks do
                        ' not consult each other.
                        If ServiceType_WithdrawalEmailText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "DirectPurchase"
    ''' <summary>
    ''' Boolean flag from the lookup. Design mode and a missing lookup both return False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")> Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.DirectPurchase
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Boolean Visible rule: Hide and Show from the hook apply, and Notspecified shows the flag in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "UseOfferProcess"
    ''' <summary>
    ''' Boolean flag from the lookup, with the standard False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")> Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.UseOfferProcess
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified the enquiry-mode branch and the other branch both return True for this
    ''' flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "ProgressSchedules"
    ''' <summary>
    ''' Boolean flag from the lookup. False is returned for design mode and for a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")> Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.ProgressSchedules
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Visible only via the hook, or by default. A False value does not hide it in enquiry mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "ProgressActivities"
    ''' <summary>
    ''' Boolean flag read from the lookup's ProgressActivities member, with False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")> Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.ProgressActivities
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_ProgressActivities", retValue) = False Then
                ' The language key is "ProgressActivities", but the English fallback text reads
                ' "Progress Pupils". Changing the key would lose existing translations, while
                ' changing only the default affects just the untranslated display.
                retValue = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            End If
            Return retValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "ProgressActivitiesAutomatically"
    ''' <summary>
    ''' Boolean flag from the lookup, with the standard False fallbacks for design mode and a
    ''' missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")> Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return False
            Else
                Return s.ProgressActivitiesAutomatically
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim retValue = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", retValue) = False Then
                ' As with ProgressActivities, the key keeps the "Activities" wording while the
                ' English fallback says "Pupils". Translations are matched on the key, not on the
                ' default text.
                retValue = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            End If
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' Notspecified shows this flag in both view modes, so it stays visible in enquiry even when
    ''' False.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeCodeEnum.Insert_EnquiryMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property
#End Region

#Region "ProgressActivitiesReminderPeriod"
    ''' <summary>
    ''' An Integer setting exposed only as a value, with no _Label or _Visible property, so the
    ''' hooks and language table are not consulted for it. It returns 1 in design mode and 0 when
    ''' the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")> Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim s = ServiceType_ServiceTypeLK
            If s Is Nothing Then
                Return 0
            Else
                Return s.ProgressActivitiesReminderPeriod
            End If
        End Get
    End Property

#End Region

#End Region

End Class
