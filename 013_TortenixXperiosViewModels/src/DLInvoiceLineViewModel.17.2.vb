' Exposes the service type settings behind an invoice line as read-only, display-ready properties,
' mostly in sets of a value, a label and a visibility property, with a few formatted strings. Each
' value is read through ServiceType_ServiceTypeLK with null-conditional access, so a line with no
' service type yields Nothing, False or zero instead of failing. In design mode every value
' returns a placeholder without touching the lookup. Labels and formatted strings first ask the
' user-customisation hooks and fall back to built-in text. Visibility combines
' UserCodeCheckVisibility with ViewMode. Nothing is cached, so every read recomputes, and the
' properties need no call order.
Option Explicit On
Option Strict On
Option Infer On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region "Service Type Fields"
    ''' <summary>
    ''' The booking-type flags have no value of their own to test, so Column mode always shows them,
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides per field key: False hides, True shows, and Column
            ' applies this property's own rule.
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Column : Return True
            End Select
            ' Reached only when the hook returns a CheckVisibilityEnum member other than the three
            ' handled, which hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as the Individual flag above, keyed by
    ''' "ServiceType_BookingType_Groups".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Column : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern again, keyed by "ServiceType_BookingType_List".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Column : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the tblServiceType column this value mirrors. MaxLength:=50 is carried
    ''' as metadata, and nothing in this getter checks it.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' A literal placeholder lets a designer render the field when no service type lookup
            ' is loaded.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            ' If ServiceType_ServiceTypeLK is Nothing, the ?. operator short-circuits and the
            ' property returns Nothing rather than throwing.
            Return Me.ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            ' UserGetLabelDsc gets first chance at the caption. Only when it returns False does
            ' the code use the language string keyed by the bare column name, with the English
            ' text as default. On True, result is returned as the call left it.
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_DelegateType1", result) = False Then result = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' In View mode an empty field is hidden. VB's <> treats Nothing as equal to "", so
                ' a missing lookup (Nothing) and a blank value both hide it. In any other mode the
                ' field is shown, so it can still be entered.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_DelegateType1 <> "" Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            ' Same null-conditional read as DelegateType1; Nothing when the line has no service
            ' type.
            Return Me.ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_DelegateType2", result) = False Then result = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Same View-mode rule as DelegateType1: hidden when the value is Nothing or "",
                ' otherwise shown.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_DelegateType2 <> "" Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            Return Me.ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_DelegateType3", result) = False Then result = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Same rule for DelegateType3. In Edit mode the field is shown even when empty.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_DelegateType3 <> "" Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            Return Me.ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_DelegateType4", result) = False Then result = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Same rule for DelegateType4.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_DelegateType4 <> "" Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' ?. on a Boolean member gives Boolean?, and If(..., False) collapses the Nothing case
            ' to False for a line without a service type.
            Return If(Me.ServiceType_ServiceTypeLK?.ShowInCatalog, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_ShowInCatalog", result) = False Then result = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' For check-box fields the Column rule does not depend on the value: both ViewMode
                ' branches return True, so a False setting is still displayed.
                Case CheckVisibilityEnum.Column
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The Guid? is passed through as is, so it stays Nothing when there is no lookup or
            ' the lookup holds no area.
            Return Me.ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_NoteOfInterestArea", result) = False Then result = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' In View mode the field shows only when a Guid is present. In other modes it is
                ' always shown so an area can be chosen.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_NoteOfInterestArea.HasValue Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same Boolean collapse as ShowInCatalog; no service type reads as False.
            Return If(Me.ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", result) = False Then result = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            ' Uses the same always-visible Column rule as ShowInCatalog.
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Column
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1 fits the single-letter codes that
    ''' ServiceType_MultiActivityDiscountType_Formatted turns into words.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            ' The design-mode sample is "N", so the designer shows the "None" text from the
            ' formatted property.
            If Bootstrapper.IsDesignMode Then Return "N"
            Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            ' UserGetFormattedValue may supply the display text. Only when it returns False is the
            ' code mapped to built-in English words.
            Dim result As String = "" : If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountType", result) = False Then
                Select Case ServiceType_MultiActivityDiscountType
                    ' VB string matching treats Nothing and "" as equal, so this case covers both
                    ' a missing lookup and a blank code and yields "".
                    Case Nothing : result = ""
                    Case "N" : result = "None"
                    Case "P" : result = "Percentage"
                    Case "V" : result = "Value"
                    ' Any code other than N, P or V, for example "X", shows as an empty string
                    ' rather than raising an error.
                    Case Else : result = ""
                End Select
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountType", result) = False Then result = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' The View-mode test is on the raw code, not the formatted text. A stored "N" is
                ' not empty, so it is shown as "None".
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_MultiActivityDiscountType <> "" Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' Visibility of the individual option choices (None, Percentage, Value) within the
            ' discount-type picker. Column mode always shows them.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Column : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Column : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Column : Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' The design-mode sample of 1 is nonzero, so the View-mode rule below keeps the field
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' 0F keeps the If result typed as Single. With no service type, the value reads as 0.
            Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountValue, 0F)
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            ' The fallback is Single.ToString under the current culture, with no fixed format. For
            ' example, 12.5 shows as "12.5" or "12,5" depending on the culture's decimal
            ' separator.
            Dim result As String = "" : If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", result) = False Then result = ServiceType_MultiActivityDiscountValue.ToString
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", result) = False Then result = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' In View mode a zero value is hidden. A discount of 0, whether stored or from a
                ' missing lookup, is shown only when not in View mode, and 2.5 is shown in every
                ' mode.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_MultiActivityDiscountValue <> 0 Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Same Single read as MultiActivityDiscountValue; 0 when there is no service type.
            Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount, 0F)
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            ' Same culture-dependent ToString fallback as MultiActivityDiscountValue_Formatted,
            ' used only when the formatting hook declines.
            Dim result As String = "" : If Me.UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", result) = False Then result = ServiceType_MultiActivityAdultDiscount.ToString
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", result) = False Then result = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Zero is treated as "no adult discount" and hidden in View mode.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_MultiActivityAdultDiscount <> 0 Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The Integer default is 0 when the lookup is missing, and the View-mode rule below
            ' then hides the field.
            Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", result) = False Then result = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Hides the maximum count in View mode when it is 0. For example, a stored 3 is
                ' shown and an unset 0 is hidden.
                Case CheckVisibilityEnum.Column : If Me.ViewMode = ViewModeEnum.View Then Return ServiceType_MultiActivityDiscountMaxNo <> 0 Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same Boolean collapse: an absent service type means no withdrawal email setting,
            ' read as False.
            Return If(Me.ServiceType_ServiceTypeLK?.SendWithdrawalEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_SendWithdrawalEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Like the other e-mail flags, Column mode shows this check box in both View and
                ' Edit.
                Case CheckVisibilityEnum.Column
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same Boolean collapse, with False when ServiceType_ServiceTypeLK is Nothing.
            Return If(Me.ServiceType_ServiceTypeLK?.SendTransferEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_SendTransferEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Same always-visible Column rule as SendWithdrawalEmail.
                Case CheckVisibilityEnum.Column
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same Boolean collapse, with False for a line without a service type.
            Return If(Me.ServiceType_ServiceTypeLK?.SendNextLessonEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_SendNextLessonEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Same always-visible Column rule as the other e-mail flags.
                Case CheckVisibilityEnum.Column
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same Boolean collapse: the teacher-notification setting reads False without a
            ' service type.
            Return If(Me.ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            ' Caption lookup as for the other fields, keyed by
            ' "ServiceType_SendWithdrawalAndTransferToTeacherEmail". The fallback language key
            ' drops the ServiceType_ prefix.
            Dim result As String = "" : If Me.UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return result
        End Get
    End Property

#End Region
End Class
