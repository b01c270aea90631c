' Exposes read-only copies of settings held by the applicant's service type lookup. Most of them
' come with a display label and a visibility flag, and the two discount numbers also have a
' formatted text. Each value getter reads Me.ServiceType_ServiceTypeLK on every call and falls
' back to zero, False or Nothing when it is Nothing, while Bootstrapper.IsDesignMode
' short-circuits to fixed sample values. Label and formatted getters let the UserGetLabelDsc and
' UserGetFormattedValue hooks supply text first. Visibility getters let UserCodeCheckVisibility
' force a result before per-field Auto rules based on ViewMode and, for some fields, on the value.
' Nothing is cached, so every result reflects the lookup and view mode at the moment of the call.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Visibility of the None choice of the multi-activity discount type. It has no value behind
    ''' it, so Auto shows it in every view mode. Only an explicit False, or a result not listed in
    ''' the Select, hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' The key is the full property name including the ServiceType_ prefix, so a visibility
            ' override must use that exact string, and renaming this property without changing the
            ' literal detaches it from its override.
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto is treated exactly like True here. This differs from the value-backed
                    ' fields further down, whose Auto branch also inspects ViewMode.
                    Return True

                ' Any CheckVisibilityEnum value not matched above hides the option, so the getter
                ' defaults to hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the None choice, keyed on the Percentage name. Auto and True both give True,
    ''' and only False or an unmatched result gives False.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule again for the Value choice. None of the three discount-type flags reads the
    ''' lookup, so they stay visible even when ServiceType_ServiceTypeLK is Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the MultiActivityDiscountValue column of tblServiceType.
    ''' The property has only a getter, so nothing written in an editor can flow back through this
    ''' class.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' Design mode returns 1 rather than 0. Because the Auto rule in the matching _Visible
            ' getter hides a zero in UpdateForm, a designer preview therefore keeps the field
            ' shown.
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Single)
            Else
                ' The lookup is read once into a local so the Nothing test and the member access
                ' use the same object. Each caller, including the _Formatted and _Visible getters,
                ' triggers its own fresh read.
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' With no lookup the result is 0, which cannot be told apart from a genuine
                    ' zero discount. In UpdateForm both cases hide the field under Auto.
                    Return CType(0, Single)
                Else
                    ' The Single comes straight from the lookup view model with no rounding or
                    ' range check, so negative or fractional values pass through unchanged.
                    Return value.MultiActivityDiscountValue
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the discount value. It lets a hook supply formatting first and otherwise
    ''' converts the number to text with no format specifier.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim ret As String = ""
            ' When the hook returns True, whatever it left in ret is returned as is, even an empty
            ' string, and the numeric getter is not called at all.
            If Not Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", ret) Then
                ' String.Format without a provider uses the current culture, so 12.5 becomes
                ' "12.5" where the decimal separator is a point and "12,5" where it is a comma.
                ' Design mode yields "1".
                ret = String.Format("{0}", Me.ServiceType_MultiActivityDiscountValue)
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' The label prefers a hook result keyed on the prefixed property name and falls back to a
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim ret As String = ""
            ' A True result ends the lookup here, so a hook that returns True with no text
            ' produces a blank label.
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", ret) Then
                ' The language key is the bare column name without the ServiceType_ prefix, which
                ' differs from the key passed to the hook above. The second argument is the
                ' English text written in the code.
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the discount value field. UserCodeCheckVisibility can force True or False, and
    ''' Auto shows the field unless the form is editing an existing record and the value is zero.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only UpdateForm checks the value. AddForm, Preview and any other view mode
                    ' fall to the Else branch and show the field regardless.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' The test is exact equality on a Single. For example, 0 in UpdateForm
                        ' gives False, 0.01 in UpdateForm gives True, and 0 in AddForm gives True.
                        If Me.ServiceType_MultiActivityDiscountValue = 0 Then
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
    ''' Bound to the MultiActivityAdultDiscount column of tblServiceType. It follows the same
    ''' design-mode, missing-lookup and pass-through steps as the discount value above.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            ' A design-mode value of 1 keeps the field visible in an UpdateForm preview, because
            ' the Auto rule below hides only zero.
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Single)
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' Without a lookup this yields 0. In UpdateForm that hides the field under
                    ' Auto, while in AddForm or Preview the field still shows, displaying 0.
                    Return CType(0, Single)
                Else
                    Return value.MultiActivityAdultDiscount
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text form of the adult discount, using the same hook-then-String.Format order as the
    ''' discount value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", ret) Then
                ' Formatting depends on the current culture, so a value of 7.5 shows as "7.5" or
                ' "7,5" depending on the thread's culture at the time of the call.
                ret = String.Format("{0}", Me.ServiceType_MultiActivityAdultDiscount)
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' The hook key carries the ServiceType_ prefix, and the language key drops it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", ret) Then
                ' The English text passed here is used only when the hook declines.
                ret = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Auto shows the adult discount in every view mode except UpdateForm with a value of exactly
    ''' zero. Unmatched enum results hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' Each evaluation re-reads ServiceType_MultiActivityAdultDiscount and so
                        ' re-reads the lookup. A change to the lookup is reflected the next time
                        ' visibility is queried.
                        If Me.ServiceType_MultiActivityAdultDiscount = 0 Then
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
    ''' Bound to the MultiActivityDiscountMaxNo column of tblServiceType. It returns an Integer
    ''' taken straight from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so the UpdateForm zero test below shows the field in a
                ' designer.
                Return 1
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' With no lookup the count is 0, which the Auto rule treats the same as a
                    ' stored zero.
                    Return 0
                Else
                    Return value.MultiActivityDiscountMaxNo
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the maximum count. Hook first, then the language string keyed on the bare column
    ''' name.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", ret) Then
                ' The second argument is the English text that accompanies the key in the language
                ' lookup.
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the maximum count. Forced values win, and under Auto an UpdateForm hides a
    ''' count of zero.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' Integer comparison. For example, a count of 3 in UpdateForm shows the
                        ' field, 0 in UpdateForm hides it, and 0 in Preview shows it.
                        If Me.ServiceType_MultiActivityDiscountMaxNo = 0 Then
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

#Region "DEBUG EDITOR"


#End Region
#Region "Information"
    ''' <summary>
    ''' Bound to the SendWithdrawalEmail flag of tblServiceType. Design mode and a missing lookup
    ''' both give False, so neither can be told apart from a stored False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    Return False
                Else
                    ' The Boolean is passed through unchanged. No other property in this file
                    ' reads it.
                    Return value.SendWithdrawalEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the withdrawal email flag, with the hook checked before the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendWithdrawalEmail", ret) Then
                ret = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the withdrawal email flag. Unlike the numeric and text fields, the Auto rule
    ''' here ignores the flag's value and depends only on ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto shows the flag only in Preview, UpdateForm and AddForm. Any other view
                    ' mode hides it, so a new form mode needs a case here to show the flag.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.UpdateForm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.AddForm
                            Return True
                        ' Every ViewMode value not listed above falls here and hides the flag.
                        Case Else
                            Return False
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the SendTransferEmail flag of tblServiceType. The design-mode and missing-lookup
    ''' results are both False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    Return False
                Else
                    ' The value is read from the same lookup object the other ServiceType_
                    ' properties use, so all of them change together when that lookup changes.
                    Return value.SendTransferEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_SendTransferEmail, with the language key SendTransferEmail used as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendTransferEmail", ret) Then
                ret = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Same view-mode rule as the withdrawal flag. A stored False still shows under Auto in the
    ''' three listed modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only Preview, UpdateForm and AddForm show the flag under Auto. For example,
                    ' Auto with an unlisted ViewMode returns False even when the flag is True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.UpdateForm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.AddForm
                            Return True
                        Case Else
                            Return False
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the SendNextLessonEmail flag of tblServiceType. It returns False in design mode and
    ''' when no lookup is present.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    Return False
                Else
                    ' Passed through without interpretation.
                    Return value.SendNextLessonEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the hook when it returns True, otherwise from the language string with
    ''' the English text beside it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendNextLessonEmail", ret) Then
                ret = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the same three-mode Auto rule as the other email flags, and a forced True
    ''' or False from UserCodeCheckVisibility takes precedence.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The inner Select only decides the Auto case. The outer Case Else separately
                    ' hides the flag for any unmatched visibility result.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.UpdateForm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.AddForm
                            Return True
                        Case Else
                            Return False
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the SendWithdrawalAndTransferToTeacherEmail flag of tblServiceType. Its design-mode
    ''' and missing-lookup results are both False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    Return False
                Else
                    ' Read directly from the lookup on each call with no caching.
                    Return value.SendWithdrawalAndTransferToTeacherEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The hook key and the language key differ only by the ServiceType_ prefix, like every label
    ''' in this file.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", ret) Then
                ret = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the teacher notification flag for withdrawals and transfers. It uses the same
    ''' view-mode-only Auto rule as the other email flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto makes this flag visible only in Preview, UpdateForm and AddForm.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.UpdateForm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.AddForm
                            Return True
                        Case Else
                            Return False
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the SendNewApplicationToTeacherEmail flag of tblServiceType. It returns False when
    ''' in design mode or when ServiceType_ServiceTypeLK is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    Return False
                Else
                    ' The value reflects the lookup as it is at call time.
                    Return value.SendNewApplicationToTeacherEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the language string only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", ret) Then
                ret = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the new-application teacher email flag. A forced result wins, and Auto depends
    ''' only on ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Any ViewMode outside Preview, UpdateForm and AddForm hides the flag under
                    ' Auto.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.UpdateForm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.AddForm
                            Return True
                        Case Else
                            Return False
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the SendResourceAssignedEmail flag of tblServiceType. It gives False in design mode
    ''' and without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    Return False
                Else
                    ' Returned as stored on the lookup view model.
                    Return value.SendResourceAssignedEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the resource-assigned email flag, with the hook checked first.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", ret) Then
                ret = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the resource-assigned email flag, using the same three-mode Auto rule as the
    ''' other email flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto, the flag is shown only in Preview, UpdateForm and AddForm.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.UpdateForm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.AddForm
                            Return True
                        Case Else
                            Return False
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ResourceServiceType column of tblServiceType as a nullable Guid, so "no value"
    ''' is represented rather than being a default Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' Without a lookup the result is a Nullable(Of Guid) with no value, which the
                    ' _Visible getter's Is Nothing test detects.
                    Return Nothing
                Else
                    ' The nullable value is passed through from the lookup, so a lookup with no
                    ' resource service type also yields no value here.
                    Return value.ResourceServiceType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the resource service type, with the hook checked before the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ResourceServiceType", ret) Then
                ret = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the resource service type. Under Auto an UpdateForm hides it when no Guid is
    ''' set, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' Is Nothing on a Nullable(Of Guid) is True when it has no value. A
                        ' missing lookup and an unset column therefore both hide the field in
                        ' UpdateForm.
                        If Me.ServiceType_ResourceServiceType Is Nothing Then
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
    ''' MaxLength:=4000 is attribute metadata for the editor. This getter neither checks nor trims
    ''' the length of what the lookup returns.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-empty string containing the column name in
                ' parentheses, so a designer shows the field and the Auto rule keeps it visible in
                ' UpdateForm.
                Return "(AssignmentInfo Value)"
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' Returns Nothing, not an empty string, when no lookup is present. Callers
                    ' that concatenate or measure the text must allow for Nothing.
                    Return Nothing
                Else
                    Return value.AssignmentInfo
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the assignment info text. A hook result keyed on the prefixed name wins over the
    ''' language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AssignmentInfo", ret) Then
                ret = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the assignment info. Under Auto, UpdateForm hides it when the text is empty or
    ''' absent, and other modes show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' The VB = operator treats Nothing as equal to "". For example, a missing
                        ' lookup returning Nothing and a stored empty text both hide the field in
                        ' UpdateForm, while any non-empty text such as a single space shows it.
                        If Me.ServiceType_AssignmentInfo = "" Then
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
    ''' Bound to the ApplicationText column of tblServiceType with a 4000 MaxLength in the
    ''' attribute. It follows the same design-mode and Nothing fallbacks as the assignment info.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' Nothing is returned when the lookup is absent, and the visibility test below
                    ' treats that the same as "".
                    Return Nothing
                Else
                    Return value.ApplicationText
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the application text, hook first.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ApplicationText", ret) Then
                ret = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the application text. Forced results win, and under Auto an UpdateForm hides
    ''' empty or Nothing text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' The comparison uses VB string equality, so Nothing counts as empty here,
                        ' while text containing only whitespace counts as non-empty and shows.
                        If Me.ServiceType_ApplicationText = "" Then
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
    ''' Bound to the AcceptedText column of tblServiceType. The text is returned as stored, without
    ''' trimming to the attribute's MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' A missing lookup gives Nothing, which hides the field in UpdateForm under
                    ' Auto.
                    Return Nothing
                Else
                    Return value.AcceptedText
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the accepted text, falling back to the language string with the English text
    ''' beside it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AcceptedText", ret) Then
                ret = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the accepted text. Under Auto, empty or Nothing text is hidden only in
    ''' UpdateForm.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' For example, AcceptedText of Nothing in UpdateForm gives False, the same
                        ' value in AddForm gives True, and "Welcome" in UpdateForm gives True.
                        If Me.ServiceType_AcceptedText = "" Then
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
    ''' Bound to the OfferAcceptanceInfo column of tblServiceType, using the same design-mode and
    ''' Nothing pattern as the other texts.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' Nothing when no lookup is present.
                    Return Nothing
                Else
                    Return value.OfferAcceptanceInfo
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the offer acceptance info, with the hook checked first.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", ret) Then
                ret = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the offer acceptance info, applying the same UpdateForm empty-text rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' Nothing and "" compare equal under VB string equality, so both hide the
                        ' field in UpdateForm.
                        If Me.ServiceType_OfferAcceptanceInfo = "" Then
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
    ''' Bound to the WithdrawalEmailText column of tblServiceType. The getter imposes no length
    ''' limit.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' Nothing when the lookup is absent.
                    Return Nothing
                Else
                    Return value.WithdrawalEmailText
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the withdrawal email text, from the hook or the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_WithdrawalEmailText", ret) Then
                ret = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the withdrawal email text. It is independent of the SendWithdrawalEmail flag,
    ''' so this text can show while that flag is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' In UpdateForm, empty or Nothing text hides the field. Any other view
                        ' mode shows it.
                        If Me.ServiceType_WithdrawalEmailText = "" Then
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
    ''' Bound to the WithdrawalRequestText column of tblServiceType. Design mode returns the
    ''' parenthesised column name.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalRequestText Value)"
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    ' Nothing when ServiceType_ServiceTypeLK is Nothing.
                    Return Nothing
                Else
                    Return value.WithdrawalRequestText
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the withdrawal request text, hook first.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_WithdrawalRequestText", ret) Then
                ret = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the withdrawal request text, using the same empty-text rule applied only in
    ''' UpdateForm.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.UpdateForm Then
                        ' Because VB string equality treats Nothing as "", a missing lookup hides
                        ' this field in UpdateForm just as an empty stored text does.
                        If Me.ServiceType_WithdrawalRequestText = "" Then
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
    ''' Bound to the DirectPurchase flag of tblServiceType. It gives False in design mode and when
    ''' no lookup exists, so a missing lookup reads the same as a stored False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim value As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
                If value Is Nothing Then
                    Return False
                Else
                    ' Read from the lookup view model on each call.
                    Return value.DirectPurchase
                End If
            End If
        End Get
    End Property
#End Region
End Class
