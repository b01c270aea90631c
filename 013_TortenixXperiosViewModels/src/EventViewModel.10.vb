' Exposes the fields of the event's service type record as read-only properties on the event view
' model, each with a caption getter, a visibility getter and, for some, a display-text getter.
' Every value getter reads ServiceType_ServiceTypeLK and copies one field from the object it
' returns, giving a fixed placeholder in design mode and the type's default when no service type
' object is present. Caption getters let UserGetLabelDsc supply the text first and otherwise ask
' XperiosLanguage. Visibility getters let UserCodeCheckVisibility decide first, and only when it
' answers Notspecified do they consult ViewMode(). In View mode most of them hide an empty value.
' The file stores no state, so all results follow from other members of the partial class.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel


#Region "ServiceType"

    ''' <summary>
    ''' UserCodeCheckVisibility answers first, and its Hide and Show results win outright. Any enum
    ''' value other than the three handled ones falls to Case Else and hides the area, so a new enum
    ''' member hides every field until it is given a case.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix, the same convention every
            ' visibility getter below follows. A hook that answers per key must match these exact
            ' strings, including the ServiceType_ prefix.
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode is the only mode that depends on the data here. In any other mode
                    ' the area shows whether or not it holds a value.
                    Select Case ViewMode()
                        ' ServiceType_NoteOfInterestArea is nullable, so View mode hides the area
                        ' when it has no value and shows it when any value is set.
                        Case RecordViewModeEnum.View : Return If(ServiceType_NoteOfInterestArea.HasValue = False, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "RequestAdditionalContactsIfAdult"

    ''' <summary>
    ''' This is a Boolean flag read straight from the service type object, and nothing in this
    ''' getter writes it back. The attribute records the table and column names alongside the
    ''' property.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            ' In design mode no record is loaded, so the getter returns early. Nothing converted
            ' to Boolean is False, so design previews show the flag unset.
            If Bootstrapper.IsDesignMode Then Return Nothing

            ' ServiceType_ServiceTypeLK is read once into a local, so the null test and the field
            ' read below use the same object and the property is evaluated only once per get.
            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' When no service type object is present, Nothing becomes False, so callers cannot
            ' tell a missing service type from a flag that is really False.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.RequestAdditionalContactsIfAdult
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from UserGetLabelDsc through r when that call returns True. Only when it
    ''' returns False does the XperiosLanguage lookup run, so a user-code caption always takes
    ''' precedence over the language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim r As String = ""
            ' The user-code key carries the ServiceType_ prefix, while the language lookup uses
            ' the bare column name together with an English caption.
            If Me.UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", r) = False Then r = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Return r
        End Get
    End Property
    ''' <summary>
    ''' A Hide or Show from the hook still overrides, but unlike the text and number fields nothing
    ''' here depends on the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so under Notspecified the field is
                    ' visible in every view mode, View included, and a False flag is still
                    ' displayed when viewing.
                    Select Case ViewMode()
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "MultiActivityDiscountType"

    ''' <summary>
    ''' The attribute's MaxLength of 1 matches the single-letter codes that
    ''' ServiceType_MultiActivityDiscountType_Formatted decodes.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            ' Design mode returns "N", a code the formatter turns into "None", and a non-empty
            ' value keeps the field visible under the View-mode test.
            If Bootstrapper.IsDesignMode Then Return "N"

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' With no service type the code is Nothing, which the formatter shows as an empty
            ' string and the View-mode check treats as empty.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.MultiActivityDiscountType
        End Get
    End Property
    ''' <summary>
    ''' The display text comes from UserGetFormattedValue when that call returns True. Otherwise the
    ''' stored code is decoded: "P" gives "Percentage", "V" gives "Value", and any other code or
    ''' Nothing gives "".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim fValue As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountType", fValue) = False Then
                ' A missing code returns empty text before the Select runs, so a null never
                ' reaches the letter cases.
                If Me.ServiceType_MultiActivityDiscountType Is Nothing Then
                    Return ""
                Else
                    Select Case Me.ServiceType_MultiActivityDiscountType
                        ' These display words are fixed English strings returned as written.
                        ' Unlike the captions, they are not passed through XperiosLanguage.
                        Case "N" : Return "None"
                        Case "P" : Return "Percentage"
                        Case "V" : Return "Value"
                        ' An unrecognised code such as "X" shows as blank rather than raising an
                        ' error, so a bad stored value is silent on screen.
                        Case Else : Return ""
                    End Select
                End If
            Else
                Return fValue
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim r As String = ""
            ' The caption is resolved on every get. Nothing is cached, so a change in user code or
            ' language shows on the next read.
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountType", r) = False Then r = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return r
        End Get
    End Property
    ''' <summary>
    ''' The decision order is the same as for the other fields, but the View-mode test here compares
    ''' the raw code, not the decoded text.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' In VB, comparing a Nothing string with "" by = yields True, so both a
                        ' missing and an empty code hide the field when viewing. An unrecognised
                        ' code such as "X" still shows even though its decoded text is blank.
                        Case RecordViewModeEnum.View : Return If(ServiceType_MultiActivityDiscountType = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "MultiActivityDiscountType"

    ''' <summary>
    ''' The three option visibilities below consult only the user-code hook. Under Notspecified they
    ''' return True in every view mode and never look at which code is stored, so all three options
    ''' stay available while a code is selected.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' The option key appends the option name to the field key, so a hook can hide one
            ' choice, such as _None, without hiding the whole field.
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode() check applies here, so the options stay visible even on a
                    ' read-only view unless the hook hides them.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            ' The key ends in _Percentage, matching the "P" code that the formatter shows as
            ' Percentage.
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            ' A Hide answer for this key removes only the Value option. The field itself is
            ' governed by its own key, ServiceType_MultiActivityDiscountType.
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "MultiActivityDiscountValue"

    ''' <summary>
    ''' The value is a Single copied from the service type object. Its meaning, as a percentage or a
    ''' fixed amount, is not applied anywhere in this getter.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' Because the placeholder is 1 rather than 0, the View-mode zero test below keeps the
            ' field visible in design previews.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' Nothing converted to Single is 0, so a missing service type reads as a zero discount
            ' and hides the field in View mode.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.MultiActivityDiscountValue
        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue supplies no text, the number is shown with no unit and no percent
    ''' sign, whatever code the discount type holds.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim fValue As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", fValue) = False Then
                ' String interpolation formats the Single with the current culture, so 2.5 becomes
                ' "2.5" or "2,5" depending on the thread's culture. No rounding or fixed decimal
                ' places are applied.
                Return $"{Me.ServiceType_MultiActivityDiscountValue}"
            Else
                Return fValue
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", r) = False Then r = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' The test is exact equality with 0. A stored 0 hides the field when
                        ' viewing, while 0.01 or a negative value shows it.
                        Case RecordViewModeEnum.View : Return If(ServiceType_MultiActivityDiscountValue = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "MultiActivityAdultDiscount"

    ''' <summary>
    ''' This adult discount follows the same read-through pattern as the discount value, as its own
    ''' Single column.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            ' The placeholder 1 is non-zero, so design previews pass the View-mode test below.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' A missing service type converts to 0, the same result as a stored zero discount.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.MultiActivityAdultDiscount
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim fValue As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", fValue) = False Then
                ' With no user-code text, a whole value such as 10 prints as "10" with no decimal
                ' part, and fractions use the current culture's separator.
                Return $"{Me.ServiceType_MultiActivityAdultDiscount}"
            Else
                Return fValue
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", r) = False Then r = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' A zero adult discount is hidden in View mode, so a viewer sees the same
                        ' thing for a zero and for an absent service type.
                        Case RecordViewModeEnum.View : Return If(ServiceType_MultiActivityAdultDiscount = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "MultiActivityDiscountMaxNo"

    ''' <summary>
    ''' This limit is an Integer copied as stored. This getter does not compare it with the number
    ''' of activities or any other value.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            ' A design value of 1 keeps the field visible under the zero test in View mode.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' For an Integer, Nothing converts to 0, which the View-mode test treats as empty.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.MultiActivityDiscountMaxNo
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", r) = False Then r = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' Only exactly 0 hides the field when viewing. Any other number, including
                        ' a negative one, is shown.
                        Case RecordViewModeEnum.View : Return If(ServiceType_MultiActivityDiscountMaxNo = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "SendWithdrawalEmail"

    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            ' As with the other flags, Nothing in a Boolean getter is False, so design previews
            ' show this flag as off.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The flag is passed through unchanged. Nothing in this getter decides whether an
            ' email is actually sent.
            Return LKServiceTypeViewModel.SendWithdrawalEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendWithdrawalEmail", r) = False Then r = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With the hook silent, this flag is visible in every mode, because the single
                    ' Case Else branch returns True.
                    Select Case ViewMode()
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "SendTransferEmail"

    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            ' The same design-mode rule as the withdrawal flag applies: the preview value is
            ' False.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' Without a service type object this flag reads False, the same as when the setting is
            ' stored as off.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.SendTransferEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendTransferEmail", r) = False Then r = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_SendTransferEmail")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No View-mode emptiness test exists for Boolean flags, since False is a real
                    ' value to display rather than an absent one.
                    Select Case ViewMode()
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "SendNextLessonEmail"

    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            ' This is again an early return so design mode never touches
            ' ServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The value is read fresh on each get, so it follows whichever service type object the
            ' lookup property currently returns.
            Return LKServiceTypeViewModel.SendNextLessonEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendNextLessonEmail", r) = False Then r = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "SendWithdrawalAndTransferToTeacherEmail"

    ''' <summary>
    ''' A single column backs this flag, and its value is returned as stored.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' No other field in this file is combined with this flag. The getter only copies it.
            Return LKServiceTypeViewModel.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim r As String = ""
            ' The English caption passed to XperiosLanguage spells out the column name in words.
            If Me.UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", r) = False Then r = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "SendResourceAssignedEmail"

    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            ' Design mode returns False here too, so previews never show this flag as set.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The flag is copied from the service type object without change.
            Return LKServiceTypeViewModel.SendResourceAssignedEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", r) = False Then r = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' Like every Boolean field in this file, this one is visible under
                        ' Notspecified in every view mode.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType"

    ''' <summary>
    ''' Because the property is Guid?, an absent reference is a real null, not a default value.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so HasValue is True and the field shows in
            ' design previews.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' For Guid?, Nothing is a true null, unlike the Boolean and numeric getters, where it
            ' collapses to False or 0.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.ResourceServiceType
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim r As String = ""
            ' This caption is the only text shown for the reference. This file has no getter that
            ' turns the Guid into display text.
            If Me.UserGetLabelDsc("ServiceType_ResourceServiceType", r) = False Then r = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_ResourceServiceType")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' View mode hides the field only when the Guid? has no value. Any set Guid
                        ' shows, whatever it refers to.
                        Case RecordViewModeEnum.View : Return If(ServiceType_ResourceServiceType.HasValue = False, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AssignmentInfo"

    ''' <summary>
    ''' The four long-text fields that follow share one pattern: a parenthesised placeholder in
    ''' design mode, Nothing without a service type, and hiding null or empty text in View mode.
    ''' MaxLength of 4000 is recorded on each.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' The placeholder is non-empty, so previews show the field and its caption.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' Returning Nothing rather than "" still hides the field when viewing, because VB's
            ' string = treats Nothing as equal to "".
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.AssignmentInfo
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_AssignmentInfo", r) = False Then r = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_AssignmentInfo")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' Text made only of spaces is not equal to "", so it still counts as
                        ' present and shows in View mode.
                        Case RecordViewModeEnum.View : Return If(ServiceType_AssignmentInfo = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ApplicationText"

    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            ' In design mode this placeholder text appears wherever the field is bound, in place
            ' of real text.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The text is returned untouched. This getter does no trimming and does not check it
            ' against the MaxLength on the attribute.
            Return LKServiceTypeViewModel.ApplicationText
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_ApplicationText", r) = False Then r = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_ApplicationText")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' Empty and Nothing both hide the field when viewing, while in other modes
                        ' it shows so that its empty state is visible.
                        Case RecordViewModeEnum.View : Return If(ServiceType_ApplicationText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcceptedText"

    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The accepted text comes from the same service type object as the other fields, so
            ' every value in this file changes together when that object changes.
            Return LKServiceTypeViewModel.AcceptedText
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_AcceptedText", r) = False Then r = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_AcceptedText")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' The test compares the full string with "", so a single character is
                        ' enough to keep the field visible.
                        Case RecordViewModeEnum.View : Return If(ServiceType_AcceptedText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "OfferAcceptanceInfo"

    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The offer text is passed through exactly as stored.
            Return LKServiceTypeViewModel.OfferAcceptanceInfo
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", r) = False Then r = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' Only an empty or missing offer text hides the field in View mode. A Hide
                        ' from the hook hides it in every mode.
                        Case RecordViewModeEnum.View : Return If(ServiceType_OfferAcceptanceInfo = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "WithdrawalEmailText"

    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' Like the other long-text placeholders, this one names the field so each can be told
            ' apart in a preview.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The email text is returned as stored. No template filling or substitution happens in
            ' this getter.
            Return LKServiceTypeViewModel.WithdrawalEmailText
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_WithdrawalEmailText", r) = False Then r = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        ' When the withdrawal email text is empty, the View screen hides the field
                        ' whatever value the send-withdrawal flag holds.
                        Case RecordViewModeEnum.View : Return If(ServiceType_WithdrawalEmailText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "DirectPurchase"

    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            ' Design mode shows this flag as False, like every Boolean field in the file.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            ' The flag is copied unchanged from the service type object.
            Return LKServiceTypeViewModel.DirectPurchase
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim r As String = ""
            If Me.UserGetLabelDsc("ServiceType_DirectPurchase", r) = False Then r = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            Return r
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Dim en As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType_DirectPurchase")

            Select Case en
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The lone Case Else makes this flag visible in every view mode once the hook
                    ' returns Notspecified.
                    Select Case ViewMode()
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "UseOfferProcess"

    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            ' Design mode returns False here as well, before ServiceType_ServiceTypeLK is read.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Dim LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' Without a service type object the offer flag reads False, the same as a stored
            ' False.
            If LKServiceTypeViewModel Is Nothing Then Return Nothing

            Return LKServiceTypeViewModel.UseOfferProcess
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim r As String = ""
            ' The caption resolves like the others: user-code text first, then the language lookup
            ' keyed by the bare column name.
            If Me.UserGetLabelDsc("ServiceType_UseOfferProcess", r) = False Then r = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return r
        End Get
    End Property

#End Region
#End Region
End Class
