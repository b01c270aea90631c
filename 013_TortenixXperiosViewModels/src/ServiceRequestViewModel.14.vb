' Exposes fields of the request's linked service type record for display, reading each value from
' ServiceType_ServiceTypeLK and returning the type's default when that lookup is Nothing. Most
' fields come as a group: the raw value, a _Label caption, a _Visible flag and, for some, a
' _Formatted text. Each _Label, _Formatted and _Visible getter first asks a user hook keyed by the
' field name (UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility). Only when the
' hook gives no answer does it fall back to the built-in rules here. The value getters check
' Bootstrapper.IsDesignMode first and return fixed values so no record is needed.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Partial Public Class ServiceRequestViewModel

    ''' <summary>
    ''' Turns the one-letter discount type code into display text, but a hook that returns True
    ''' takes precedence, so a hook can relabel codes without touching this mapping. For example,
    ''' "P" becomes "Percentage", while an unrecognised code such as "X" and a Nothing value both
    ''' yield an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted() As String
        Get
            ' s starts as "" so the property never returns Nothing, even when a True hook result
            ' leaves s untouched.
            Dim s As String = ""
            If (UserGetFormattedValue(NameOf(ServiceType_MultiActivityDiscountType), s) = False) Then
                ' A missing code and an unknown code both end as "", so the view never shows a raw
                ' code letter or a null.
                If ServiceType_MultiActivityDiscountType Is Nothing Then
                    s = ""
                Else
                    ' Only the codes N, P and V map to text. Their display words match the option
                    ' suffixes used by the _None_Visible, _Percentage_Visible and _Value_Visible
                    ' properties below.
                    Select Case ServiceType_MultiActivityDiscountType
                        Case "N"
                            s = "None"
                        Case "P"
                            s = "Percentage"
                        Case "V"
                            s = "Value"
                        ' Any other code lands here, including an empty string, so the formatted
                        ' text is blank rather than echoing the stored code.
                        Case Else
                            s = ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when it returns True. Otherwise it comes from the
    ''' language string under the column name key, with the English words passed as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_MultiActivityDiscountType), s) = False) Then
                ' The $ prefix on a string with no braces has no effect, so the key is exactly the
                ' literal column name.
                s = XperiosLanguage.GetLanguageString($"MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in tiers. An explicit Hide or Show from the hook is final, and only
    ''' Notspecified falls through to the view-mode rules. In Read mode an empty discount type code
    ''' hides the field, so a record with no type shows no blank row; every other view mode shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_MultiActivityDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' In VB, comparing a Nothing string with "" gives True, so both a
                            ' missing code and an empty code hide the field here.
                            If (ServiceType_MultiActivityDiscountType = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than the three handled members, in
            ' which case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the "None" choice within the discount type field. The hook is keyed by a literal
    ''' name made from the field name plus the option, not by NameOf. Unlike the field-level flag,
    ''' Notspecified returns True regardless of view mode, so each option shows unless the hook
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' As with the field-level flag, a hook result outside Hide, Show and Notspecified
            ' hides the option.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the None option, keyed by
    ''' "ServiceType_MultiActivityDiscountType_Percentage". Hiding it through the hook removes only
    ''' this choice and leaves the field and the other options as they are.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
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
    ''' Keyed by "ServiceType_MultiActivityDiscountType_Value". Even if the hook hides all three
    ''' options, the field-level flag above is decided separately and can still be True.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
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
    ''' Reads the discount amount as a Single from the linked service type. When the lookup is
    ''' Nothing, Return Nothing yields 0 for a Single, so a missing record cannot be told apart from
    ''' a stored zero.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        '    Multi Activity Discount Value
        'Relationship:      tblServiceType.MultiActivityDiscountValue

        Get
            ' Design mode returns 1, a nonzero value, so the Read-mode visibility rule below shows
            ' the field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' Checking the lookup first avoids dereferencing Nothing; callers receive 0 instead of
            ' an exception.
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.MultiActivityDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Formats the value with string interpolation, which follows the current culture. For example,
    ''' 12.5 shows as "12.5" under an English culture and "12,5" where a comma is the decimal
    ''' separator. No rounding or percent sign is added, even when the discount type code is "P".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted() As String
        Get
            Dim s As String = ""
            ' A True hook result replaces the interpolated text entirely, so any currency or
            ' percent formatting must be produced by the hook.
            If (UserGetFormattedValue(NameOf(ServiceType_MultiActivityDiscountValue), s) = False) Then
                s = $"{ServiceType_MultiActivityDiscountValue}"
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The hook caption wins. Otherwise the language key "MultiActivityDiscountValue" is looked up
    ''' with its English words as the second argument.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_MultiActivityDiscountValue), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Uses the same three-tier rule as the discount type, but the Read-mode emptiness test is
    ''' numeric rather than textual.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_MultiActivityDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' On a Single, = Nothing compares with 0. So in Read mode a discount
                            ' of 0 is hidden and 0.5 is shown, and a missing lookup also reads as
                            ' 0 and hides the field.
                            If (ServiceType_MultiActivityDiscountValue = Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the adult discount as a Single, returning 1 in design mode and 0 when no service type
    ''' is linked. Like the discount value, its Read-mode visibility treats 0 as empty.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        '    Multi Activity Adult Discount
        'Relationship:      tblServiceType.MultiActivityAdultDiscount

        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.MultiActivityAdultDiscount
        End Get
    End Property

    ''' <summary>
    ''' Without a hook, a stored 10 formats as "10" and 7.25 as "7.25" under an English culture,
    ''' through the same culture-dependent interpolation as the discount value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted() As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue(NameOf(ServiceType_MultiActivityAdultDiscount), s) = False) Then
                s = $"{ServiceType_MultiActivityAdultDiscount}"
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label() As String
        Get
            Dim s As String = ""
            ' The caption comes from the hook if it supplies one; otherwise it uses the language
            ' key "MultiActivityAdultDiscount".
            If (UserGetLabelDsc(NameOf(ServiceType_MultiActivityAdultDiscount), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_MultiActivityAdultDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' A zero adult discount, or no linked service type, hides the field in
                            ' Read mode; any nonzero amount, positive or negative, shows it.
                            If (ServiceType_MultiActivityAdultDiscount = Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the maximum count as an Integer. Return Nothing here yields 0, so a missing lookup and
    ''' a stored 0 look the same to callers and to the visibility check.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        '       Multi Activity Discount Max No
        'Relationship:      tblServiceType.MultiActivityDiscountMaxNo

        Get
            ' Design mode returns 1, which keeps the field visible in Read mode because the value
            ' is nonzero.
            If (Bootstrapper.IsDesignMode) Then Return 1
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.MultiActivityDiscountMaxNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label() As String
        Get
            Dim s As String = ""
            ' The caption falls back to the language key "MultiActivityDiscountMaxNo" when the
            ' hook returns False.
            If (UserGetLabelDsc(NameOf(ServiceType_MultiActivityDiscountMaxNo), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_MultiActivityDiscountMaxNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Integer comparison with Nothing tests for 0. For example, a maximum
                            ' of 3 shows in Read mode, while 0 hides it.
                            If (ServiceType_MultiActivityDiscountMaxNo = Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads a Boolean flag. Both design mode and a missing lookup return Nothing, which is False
    ''' for a Boolean, so an unset flag, a missing record and the designer all read as False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        '       send withdrawal email
        'Relationship:      tblServiceType.SendWithdrawalEmail

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendWithdrawalEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label() As String
        Get
            Dim s As String = ""
            ' The hook caption takes precedence over the language key "SendWithdrawalEmail".
            If (UserGetLabelDsc(NameOf(ServiceType_SendWithdrawalEmail), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean field, Notspecified shows the field in every view mode, even when the value
    ''' is False. Only an explicit Hide from the hook removes it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_SendWithdrawalEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Both view-mode branches return True, so this inner Select does not
                            ' change the outcome; a False flag is still shown in Read mode.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Has the same shape as the withdrawal email flag: design mode and a missing lookup both give
    ''' False, and otherwise the stored value is returned.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        '       send transfer email
        'Relationship:      tblServiceType.SendTransferEmail

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendTransferEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_SendTransferEmail), s) = False) Then
                ' Uses the language key "SendTransferEmail" unless UserGetLabelDsc supplies a
                ' caption.
                s = XperiosLanguage.GetLanguageString($"SendTransferEmail", "Send Transfer Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Visible() As Boolean
        Get
            ' Only the hook can hide this field; under Notspecified it is shown whatever its value
            ' and view mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_SendTransferEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the next-lesson email flag, which collapses to False when no service type is linked or
    ''' in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        '       send next lesson email
        'Relationship:      tblServiceType.SendNextLessonEmail

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendNextLessonEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_SendNextLessonEmail), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible() As Boolean
        Get
            ' Hook Show and Hide are final. Otherwise the field is always visible, because Boolean
            ' fields have no empty state in this rule set.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_SendNextLessonEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads a single combined flag for withdrawal and transfer notices sent to the teacher. It is
    ''' False when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        '       send withdrawal and transfer to teacher email
        'Relationship:      tblServiceType.SendWithdrawalAndTransferToTeacherEmail

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_SendWithdrawalAndTransferToTeacherEmail), s) = False) Then
                ' The key matches the column name, and the fallback English text spells out the
                ' words of the flag.
                s = XperiosLanguage.GetLanguageString($"SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible() As Boolean
        Get
            ' Visibility follows the Boolean pattern: Hide and Show come from the hook, and every
            ' other case shows the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_SendWithdrawalAndTransferToTeacherEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the resource-assigned email flag, with the same design-mode and missing-lookup result
    ''' of False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        '       send resource assigned email
        'Relationship:      tblServiceType.SendResourceAssignedEmail

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendResourceAssignedEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_SendResourceAssignedEmail), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible() As Boolean
        Get
            ' As with the other flags, a False value still shows the field under Notspecified;
            ' only the hook's Hide hides it.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_SendResourceAssignedEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the numeric and Boolean fields, this Guid? can truly be absent. A missing lookup
    ''' returns Nothing (no value) instead of collapsing to a default.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        '       Resource Service Type
        'Relationship:      tblServiceType.ResourceServiceType

        Get
            ' Design mode returns a parsed Guid, so the property has a value and the Read-mode
            ' rule below shows the field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.ResourceServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_ResourceServiceType), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"ResourceServiceType", "Resource Service Type")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Visible() As Boolean
        Get
            ' Hook decisions come first. Under Notspecified, Read mode shows the field only when a
            ' Guid is present.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_ResourceServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Is Nothing on a Guid? tests whether it has a value. Read mode
                            ' therefore hides the field when no Guid is stored or no service type
                            ' is linked, and any stored Guid shows it.
                            If (ServiceType_ResourceServiceType Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads a text column whose editor attribute carries MaxLength 4000. Design mode returns a
    ''' bracketed text naming the column, so layouts show content without data.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        'assignment info
        'Relationship:      tblServiceType.AssignmentInfo

        Get
            If (Bootstrapper.IsDesignMode) Then Return "(AssignmentInfo Value)"
            ' A missing lookup returns a Nothing string; the visibility check below treats it the
            ' same as "".
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.AssignmentInfo
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label() As String
        Get
            Dim s As String = ""
            ' The caption comes from the hook when it supplies one, otherwise from the language
            ' key "AssignmentInfo".
            If (UserGetLabelDsc(NameOf(ServiceType_AssignmentInfo), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"AssignmentInfo", "Assignment Info")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_AssignmentInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Only an exactly empty or Nothing text hides the field in Read mode.
                            ' A value of a single space is not equal to "" and still shows.
                            If (ServiceType_AssignmentInfo = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads another 4000-length text from the linked service type. Design mode returns
    ''' "(ApplicationText Value)", which is non-empty and so keeps the field visible.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        'application text
        'Relationship:      tblServiceType.ApplicationText

        Get
            If (Bootstrapper.IsDesignMode) Then Return "(ApplicationText Value)"
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.ApplicationText
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_ApplicationText), s) = False) Then
                ' Uses the language key "ApplicationText" with its English words when
                ' UserGetLabelDsc returns False.
                s = XperiosLanguage.GetLanguageString($"ApplicationText", "Application Text")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_ApplicationText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' In Read mode, blank or missing application text hides the field. In
                            ' other view modes it stays visible so the value can be entered.
                            If (ServiceType_ApplicationText = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Has the same pattern as the other text fields: design-mode sample text, Nothing when no
    ''' service type is linked, otherwise the stored text.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        'accepted text
        'Relationship:      tblServiceType.AcceptedText

        Get
            If (Bootstrapper.IsDesignMode) Then Return "(AcceptedText Value)"
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.AcceptedText
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_AcceptedText), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"AcceptedText", "Accepted Text")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Visible() As Boolean
        Get
            ' The hook decision wins. Under Notspecified, an empty accepted text is hidden only in
            ' Read mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_AcceptedText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            If (ServiceType_AcceptedText = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the offer acceptance text. Callers must allow for Nothing when no service type is
    ''' attached.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        'offer acceptance info
        'Relationship:      tblServiceType.OfferAcceptanceInfo

        Get
            If (Bootstrapper.IsDesignMode) Then Return "(OfferAcceptanceInfo Value)"
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.OfferAcceptanceInfo
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_OfferAcceptanceInfo), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_OfferAcceptanceInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Nothing and "" both compare equal to "" in VB, so either hides this
                            ' field in Read mode.
                            If (ServiceType_OfferAcceptanceInfo = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the withdrawal email body text, limited by its editor attribute to 4000 characters.
    ''' Design mode returns a sample string.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        'withdrawal email text
        'Relationship:      tblServiceType.WithdrawalEmailText

        Get
            If (Bootstrapper.IsDesignMode) Then Return "(WithdrawalEmailText Value)"
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.WithdrawalEmailText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_WithdrawalEmailText), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_WithdrawalEmailText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Read mode hides an empty withdrawal email text, while a stored text
                            ' of any length shows it.
                            If (ServiceType_WithdrawalEmailText = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the direct purchase flag; a missing lookup or design mode yields False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        'Direct Purchase
        'Relationship:      tblServiceType.DirectPurchase

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.DirectPurchase
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_DirectPurchase), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"DirectPurchase", "Direct Purchase")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Visible() As Boolean
        Get
            ' Like the other flags, this field is shown under Notspecified in every view mode,
            ' whether the flag is True or False.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_DirectPurchase))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads whether the service type uses the offer process. The result is False whenever
    ''' ServiceType_ServiceTypeLK is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        'Use Offer Process
        'Relationship:      tblServiceType.UseOfferProcess

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.UseOfferProcess
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_UseOfferProcess), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"UseOfferProcess", "Use Offer Process")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Visible() As Boolean
        Get
            ' Visibility depends only on the hook: Hide hides, an unrecognised result hides, and
            ' Show or Notspecified shows.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_UseOfferProcess))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the progress schedules flag under the same default-to-False rules as the other Boolean
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        'Progress Schedules
        'Relationship:      tblServiceType.ProgressSchedules

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.ProgressSchedules
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_ProgressSchedules), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"ProgressSchedules", "Progress Schedules")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Visible() As Boolean
        Get
            ' Because both view-mode branches return True, a value of False never hides this
            ' field; only the hook can.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_ProgressSchedules))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the progress activities flag, returning False in design mode or without a linked
    ''' service type.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        'Progress Activities
        'Relationship:      tblServiceType.ProgressActivities

        Get
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            If (ServiceType_ServiceTypeLK Is Nothing) Then Return Nothing
            Return ServiceType_ServiceTypeLK.ProgressActivities
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Label() As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc(NameOf(ServiceType_ProgressActivities), s) = False) Then
                s = XperiosLanguage.GetLanguageString($"ProgressActivities", "Progress Activities")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Visible() As Boolean
        Get
            ' Uses the same Boolean visibility rule: the field is hidden only when the hook
            ' returns Hide or a value outside the three handled members.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ServiceType_ProgressActivities))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

End Class
