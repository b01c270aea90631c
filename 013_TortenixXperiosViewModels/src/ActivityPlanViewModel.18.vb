' Exposes fields of the service type record reached through ServiceType_ServiceTypeLK as read-only
' view-model properties. Each field has a group of members: a value getter, a _Label getter and a
' _Visible getter, plus a _Formatted getter for coded or numeric fields. Every value getter
' returns a fixed placeholder in design mode and otherwise reads the field from the lookup with a
' null-conditional access. The label, formatted and visibility getters first ask the hooks
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, using a key built from the
' property name. They fall back to built-in text or rules only when the hook gives no answer. No
' field is declared here, so each getter recomputes on every read, and the getters may be called
' in any order.
Imports System.Diagnostics.CodeAnalysis
Imports System.Security.Cryptography
Imports DocumentFormat.OpenXml.EMMA
Imports Microsoft.Extensions.DependencyInjection
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore
Imports VelneNor.SDKCore.Net.Models

Partial Public Class ActivityPlanViewModel

#Region "ServiceType (generated)"

    ''' <summary>
    ''' Visibility of the Individual entry of the booking type choice. Hide from
    ''' UserCodeCheckVisibility gives False, Show or Notspecified give True, and any other enum
    ''' value gives False. The entry is therefore shown unless the hook hides it or returns an
    ''' unexpected value. The key passed is the property name without its _Visible suffix.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means no hook decided. Option entries have no view-mode rule, so
                ' they default to shown whatever the mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Enum values outside the three handled members end here and hide the element.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Groups entry of the booking type choice, with the same rule as the Individual entry: hidden
    ''' only by a Hide result or an unhandled enum value.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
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
    ''' List entry of the booking type choice, resolved exactly like the Individual and Groups
    ''' entries under its own key.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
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
    ''' The attribute links this property to column DelegateType1 of tblServiceType with MaxLength
    ''' 50. The getter itself does not check that length.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1() As String
        Get
            ' In design mode a literal placeholder is returned, so the lookup record is not
            ' touched.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            ' The null-conditional access yields Nothing when ServiceType_ServiceTypeLK is
            ' Nothing, so readers of this property must accept a missing string.
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property

    ''' <summary>
    ''' Hook text wins. When UserGetLabelDsc returns False, the label comes from XperiosLanguage,
    ''' keyed by the bare column name DelegateType1 and given the English text as its second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType1", result) Then result = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the option entries, a data field adds a view-mode rule when the hook returns
    ''' Notspecified. In ViewModes.Show an empty value hides the field; in every other mode the
    ''' field stays visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            ' VB string equality treats Nothing as equal to "". A missing lookup
                            ' and an empty column both hide the field. Example: lookup Nothing
                            ' gives Nothing, Nothing = "" is True, so the getter returns False.
                            If ServiceType_DelegateType1 = "" Then Return False
                            Return True
                        ' In any mode other than Show the field is visible even with no value.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second delegate type column of tblServiceType, also limited to 50 characters by the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            ' Gives Nothing when the lookup record is absent, just as DelegateType1 does.
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim result As String = ""
            ' The language key is the bare column name, while the hook key carries the
            ' ServiceType_ prefix. The two lookups use different keys for the same field.
            If Not UserGetLabelDsc("ServiceType_DelegateType2", result) Then result = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same three-way hook rule as DelegateType1, with the empty-value check applied only in Show
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            ' Both "" and Nothing satisfy this comparison, so a blank value is
                            ' hidden in Show mode.
                            If ServiceType_DelegateType2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third delegate type column, 50 characters maximum per the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            ' Read straight from the lookup record on every access; nothing is cached.
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim result As String = ""
            ' Falls back to the "DelegateType3" language entry when no hook label is supplied.
            If Not UserGetLabelDsc("ServiceType_DelegateType3", result) Then result = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden by the hook's Hide result, or in Show mode when the value is empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            If ServiceType_DelegateType3 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth delegate type column, 50 characters maximum per the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing.
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType4", result) Then result = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other delegate type fields: the hook decides first, then the Show-mode
    ''' empty check applies.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            If ServiceType_DelegateType4 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Catalog flag of the service type. The Boolean value getters that follow use the same
    ''' pattern.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog() As Boolean
        Get
            ' Design mode returns False rather than reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ShowInCatalog
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ShowInCatalog", result) Then result = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a Boolean field. A False value is a real setting, so there is no empty check
    ''' here.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, this inner Select always returns True. Under
                    ' Notspecified the flag shows in every mode, including Show, and only the hook
                    ' can hide it.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid reference stored on the service type record.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea() As Guid?
        Get
            ' Design mode returns a parsed, non-Nothing Guid. The Show-mode Is Nothing check
            ' therefore keeps the field visible at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim result As String = ""
            ' The language fallback uses the key "NoteOfInterestArea" when the hook returns no
            ' label.
            If Not UserGetLabelDsc("ServiceType_NoteOfInterestArea", result) Then result = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            ' Only Nothing hides the field. Any Guid value counts as set, because
                            ' this check compares against Nothing and not against a particular
                            ' Guid.
                            If ServiceType_NoteOfInterestArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for requesting extra contacts, read from the lookup record like the other Boolean
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", result) Then result = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean fields, the hook can hide this flag, but no view-mode rule depends
    ''' on its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always True under Notspecified, so a False flag still appears in Show mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character code column (MaxLength 1). Its known codes are decoded by the _Formatted
    ''' getter below.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
        Get
            ' The design-time code "N" is one the formatter recognises, so the designer shows
            ' "None".
            If Bootstrapper.IsDesignMode Then Return "N"
            ' Returns the raw code, or Nothing when the lookup record is absent.
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Hook formatting wins. Otherwise the one-letter code maps to a display word: "N" gives
    ''' "None", "P" gives "Percentage", "V" gives "Value", and Nothing or any other code gives "".
    ''' These words are fixed English text and do not go through XperiosLanguage, unlike the labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ServiceType_MultiActivityDiscountType", result) Then
                ' Nothing is tested before the Select Case, so a missing lookup yields "" without
                ' reaching the code match.
                If ServiceType_MultiActivityDiscountType Is Nothing Then
                    result = ""
                Else
                    Select Case ServiceType_MultiActivityDiscountType
                        Case "N"
                            result = "None"
                        Case "P"
                            result = "Percentage"
                        Case "V"
                            result = "Value"
                        ' Any code other than the three handled ones, such as "X", ends here and
                        ' displays as blank rather than as the raw code.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim result As String = ""
            ' The label fallback uses the bare column name as the language key.
            If Not UserGetLabelDsc("ServiceType_MultiActivityDiscountType", result) Then result = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first. Under Notspecified, Show mode hides the field when the code is empty
    ''' or Nothing, and other modes show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            ' Because VB treats Nothing as equal to "", a missing lookup hides the
                            ' field in Show mode just like an empty code.
                            If ServiceType_MultiActivityDiscountType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the None entry of the discount type choice. It uses the same hook-only rule as
    ''' the booking type entries and defaults to shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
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
    ''' Percentage entry of the discount type choice, shown unless the hook returns Hide or an
    ''' unhandled value.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Value entry of the discount type choice, resolved under its own key with the same rule.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric discount amount stored as Single. How it is applied depends on the discount type
    ''' code, which this class does not combine with it.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
        Get
            ' Design mode returns 1, which is non-zero, so the Show-mode zero check keeps the
            ' field visible at design time.
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Without a hook result, the value is interpolated with default Single formatting under the
    ''' current culture. For example, 12.5 renders as "12.5" or "12,5" depending on culture. No
    ''' percent or currency sign is added, whatever the discount type code.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", result) Then
                result = $"{ServiceType_MultiActivityDiscountValue}"
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", result) Then result = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first. Under Notspecified, Show mode hides the field when the amount is
    ''' exactly zero.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            ' The Single comparison is exact. 0 hides the field, while a tiny
                            ' value such as 0.0001 still shows it.
                            If ServiceType_MultiActivityDiscountValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adult discount amount, stored as Single and handled like MultiActivityDiscountValue.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
        Get
            ' Design mode returns 1 so the field is not hidden by the zero check at design time.
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
        End Get
    End Property

    ''' <summary>
    ''' Uses the same culture-dependent default interpolation as the discount value when no hook
    ''' formatting is supplied.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", result) Then
                result = $"{ServiceType_MultiActivityAdultDiscount}"
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", result) Then result = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In Show mode an adult discount of zero hides the field; other modes show it regardless of
    ''' the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            If ServiceType_MultiActivityAdultDiscount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer limit tied to the multi-activity discount. No _Formatted getter exists for it, so it
    ''' has no formatting hook in this class.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
        Get
            ' Design-time value 1 keeps the field visible under the Show-mode zero check.
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", result) Then result = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            ' A limit of 0 is treated as unset and hidden in Show mode. Any other
                            ' integer, including a negative one, keeps the field shown.
                            If ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag controlling the withdrawal email, read from the lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendWithdrawalEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim result As String = ""
            ' When UserGetLabelDsc gives no label, the text comes from the "SendWithdrawalEmail"
            ' language entry.
            If Not UserGetLabelDsc("ServiceType_SendWithdrawalEmail", result) Then result = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Only the hook can hide this flag; Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag controlling the transfer email, read the same way as the withdrawal flag.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendTransferEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim result As String = ""
            ' Label fallback keyed by the bare column name "SendTransferEmail".
            If Not UserGetLabelDsc("ServiceType_SendTransferEmail", result) Then result = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility: a False flag remains visible under Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag controlling the next lesson email, read from the lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendNextLessonEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim result As String = ""
            ' Label fallback keyed by "SendNextLessonEmail".
            If Not UserGetLabelDsc("ServiceType_SendNextLessonEmail", result) Then result = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode unless the hook returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for the combined withdrawal and transfer email to the teacher, read from the lookup
    ''' record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim result As String = ""
            ' The hook key carries the ServiceType_ prefix, while the language key is the bare
            ' column name.
            If Not UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", result) Then result = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule as the other email flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for the resource assignment email, read from the lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendResourceAssignedEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim result As String = ""
            ' Label fallback keyed by "SendResourceAssignedEmail".
            If Not UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", result) Then result = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The value has no effect on visibility; only the hook result matters.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid reference to a resource service type on the record.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As Guid?
        Get
            ' As with NoteOfInterestArea, design mode returns a non-Nothing Guid, so the field
            ' shows at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.ResourceServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim result As String = ""
            ' Label fallback keyed by "ResourceServiceType".
            If Not UserGetLabelDsc("ServiceType_ResourceServiceType", result) Then result = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Show
                            ' In Show mode only a missing reference hides the field; any Guid
                            ' value counts as set.
                            If ServiceType_ResourceServiceType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long text column, up to 4000 characters per the attribute. Within this region only its value
    ''' getter is defined, with no label or visibility getter.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get
            ' Design mode returns a literal placeholder instead of reading the record.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            ' Nothing when ServiceType_ServiceTypeLK is Nothing, otherwise the stored text as is.
            Return ServiceType_ServiceTypeLK?.AssignmentInfo
        End Get
    End Property

#End Region

End Class
