' Exposes columns of the service type linked to a hire as read-only, display-ready properties,
' each read through the ServiceType_ServiceTypeLK lookup view model. Most columns come as a group.
' A value getter returns a fixed placeholder in design mode and Nothing when no lookup is loaded.
' A _Label getter lets a user hook supply the caption before falling back to a language string,
' and a _Visible getter lets a user hook force Hide or Show before applying a ViewMode rule. Some
' columns add a _Formatted string built the same hook-first way, and the _Visible and _Formatted
' getters call the value getters, so every answer reflects the lookup at the moment it is read.
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel

    ''' <summary>
    ''' Visibility resolves in three steps. The user hook's Hide or Show wins outright. With
    ''' Notspecified, View mode shows the field only when it has a value, while Create, Edit and any
    ''' other mode always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to an empty string. In
                            ' View mode the field is therefore hidden both when no service type
                            ' lookup is loaded and when DelegateType1 is blank, and any other text
                            ' shows it.
                            If Me.ServiceType_DelegateType1 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                ' Any hook result other than Hide, Show or Notspecified lands here and hides the
                ' field without consulting ViewMode.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this read-only value to the DelegateType2 column of
    ''' tblServiceType with a MaxLength of 50; the getter itself never enforces that length.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2() As String
        Get
            ' In design mode a named placeholder is returned before the lookup is touched, so the
            ' rest of the getter only runs against a live view model.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            ' The lookup is read once into a local, so the null test and the field read use the
            ' same instance.
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            ' With no linked service type the result is Nothing rather than an empty string, and
            ' callers comparing with = still treat it as blank.
            If model Is Nothing Then Return Nothing
            Return model.DelegateType2
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user hook when it reports True, returning whatever myValue holds
    ''' after the call. Otherwise the language string for DelegateType2 is fetched, with the English
    ''' text passed as its default.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim myValue As String = ""
            ' The hook key carries the ServiceType_ prefix, while the language key on the next
            ' line is the bare column name. Overrides therefore target this property, and
            ' translations target the column.
            if UserGetLabelDsc("ServiceType_DelegateType2", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("DelegateType2","Delegate Type 2")
            end if
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Example: the hook gives Notspecified, ViewMode is View and DelegateType2 is "Guardian", so
    ''' the result is True. With the lookup absent, the same call gives False, and in Edit mode both
    ''' cases give True.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.ServiceType_DelegateType2 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3() As String
        Get
            ' The design-mode placeholder is non-empty, so DelegateType3_Visible always passes its
            ' View-mode check at design time.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.DelegateType3
        End Get
    End Property

    ''' <summary>
    ''' Example: with no hook override the caption is GetLanguageString("DelegateType3", "Delegate
    ''' Type 3"). A hook returning True with myValue set to a custom caption replaces it entirely.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_DelegateType3", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("DelegateType3","Delegate Type 3")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible() As Boolean
        Get
            ' The hook is keyed by the property name without the _Visible suffix, here
            ' ServiceType_DelegateType3.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Only View mode hides a blank DelegateType3; Create, Edit and other
                            ' modes fall to Case Else and show the field even when it is blank.
                            If Me.ServiceType_DelegateType3 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            ' DelegateType4 is passed through as stored on the lookup, with no trimming. A value
            ' made only of spaces does not equal an empty string, so DelegateType4_Visible treats
            ' it as present.
            Return model.DelegateType4
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_DelegateType4", myValue) = false then
                ' The language string is used only when the hook returns False. A hook returning
                ' True while leaving myValue empty yields an empty caption.
                myValue = XperiosLanguage.GetLanguageString("DelegateType4","Delegate Type 4")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.ServiceType_DelegateType4 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ShowInCatalog is a plain Boolean, so this getter has no way to report an unknown state.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog() As Boolean
        Get
            ' Design mode returns False, the same value a missing lookup produces.
            If Bootstrapper.IsDesignMode Then Return False
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            ' Return Nothing in a Boolean getter converts to False, so a hire without a loaded
            ' service type reads as ShowInCatalog turned off.
            If model Is Nothing Then Return Nothing
            Return model.ShowInCatalog
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_ShowInCatalog", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("ShowInCatalog","Show In Catalog")
            end if
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text columns, a False flag is not treated as empty. Both ViewMode branches return
    ''' True, so without a hook decision the field shows in every mode, View included.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea() As Guid?
        Get
            ' Design mode returns a parsed fixed Guid instead of Nothing, so at design time the
            ' View-mode check in NoteOfInterestArea_Visible counts the field as set.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            ' For this Guid? property Nothing is a real null. In the Boolean and numeric getters,
            ' Nothing instead becomes the type's default value.
            If model Is Nothing Then Return Nothing
            Return model.NoteOfInterestArea
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_NoteOfInterestArea", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("NoteOfInterestArea","Note Of Interest Area")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A nullable Guid is tested with Is Nothing rather than compared to an
                            ' empty string. A missing lookup and a null area both hide the field
                            ' in View mode.
                            If Me.ServiceType_NoteOfInterestArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            ' As with the other flags, a missing lookup reads as False here.
            If model Is Nothing Then Return Nothing
            Return model.RequestAdditionalContactsIfAdult
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult","Request Additional Contacts If Adult")
            end if
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Shares the always-shown rule of ShowInCatalog_Visible, so a False value is still displayed
    ''' in View mode unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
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
    ''' MultiActivityDiscountType holds a one-character code (MaxLength 1) that
    ''' ServiceType_MultiActivityDiscountType_Formatted maps to a caption.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
        Get
            ' Design mode returns the code "N", which the _Formatted getter renders as "None".
            If Bootstrapper.IsDesignMode Then Return "N"
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.MultiActivityDiscountType
        End Get
    End Property

    ''' <summary>
    ''' The display text is resolved hook first. A True result from UserGetFormattedValue returns
    ''' its text unchanged and skips the built-in mapping of codes to captions.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted() As String
        Get
            Dim myValue As String = ""
            if UserGetFormattedValue("ServiceType_MultiActivityDiscountType", myValue) then return myValue
            ' A missing lookup or null code returns an empty string before the Select Case, so the
            ' mapping never sees Nothing.
            If Me.ServiceType_MultiActivityDiscountType Is Nothing Then Return ""
            ' Example: "P" gives "Percentage" and "V" gives "Value". These captions are fixed
            ' English text and are not routed through XperiosLanguage as the labels are.
            Select Case Me.ServiceType_MultiActivityDiscountType
                Case "N"
                    Return "None"
                Case "P"
                    Return "Percentage"
                Case "V"
                    Return "Value"
                ' Any code outside N, P and V, such as "X", renders as an empty string rather than
                ' as the raw code.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_MultiActivityDiscountType", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("MultiActivityDiscountType","Multi Activity Discount Type")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A stored "N" is non-empty, so in View mode the field stays visible
                            ' and shows None. Only a blank code or a missing lookup hides it.
                            If Me.ServiceType_MultiActivityDiscountType = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the None option consults only the hook. Notspecified yields True whatever the
    ''' ViewMode or the current code, and only Hide or an unhandled result hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Percentage option follows the same hook-only rule, keyed by the column name plus the
    ''' option caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Value option follows the same rule, and a hook result of Show or Notspecified both give
    ''' True.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the raw Single whatever the discount type code is; nothing here relates
    ''' the value to the N, P or V setting.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
        Get
            ' Design mode returns 1, so the _Formatted text is "1" and the View-mode check treats
            ' the value as set.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            ' Return Nothing in a Single getter yields 0, so to every caller a missing lookup
            ' looks the same as a zero discount.
            If model Is Nothing Then Return Nothing
            Return model.MultiActivityDiscountValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted() As String
        Get
            Dim myValue As String = ""
            if UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", myValue) then return myValue
            ' String.Format with no format provider uses the current culture, so 2.5 prints as
            ' "2.5" or "2,5". A missing lookup prints "0".
            Return String.Format("{0}", Me.ServiceType_MultiActivityDiscountValue)
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue","Multi Activity Discount Value")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A zero value hides the field in View mode, covering both a zero
                            ' discount and a missing lookup. Any non-zero value, negative
                            ' included, shows it.
                            If Me.ServiceType_MultiActivityDiscountValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            ' Passed through unchanged as a Single, with no rounding or range check.
            Return model.MultiActivityAdultDiscount
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted() As String
        Get
            Dim myValue As String = ""
            ' As with the discount value, the hook may replace the text. Otherwise the plain
            ' culture-formatted number is returned with no unit appended.
            if UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", myValue) then return myValue
            Return String.Format("{0}", Me.ServiceType_MultiActivityAdultDiscount)
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount","Multi Activity Adult Discount")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Example: in View mode an adult discount of 0.5 shows the field and 0
                            ' hides it; Create and Edit show it either way.
                            If Me.ServiceType_MultiActivityAdultDiscount = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
        Get
            ' Design mode returns 1, matching the numeric placeholders used for the two Single
            ' fields.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            ' For this Integer getter Nothing becomes 0, the same value that hides the field in
            ' View mode.
            If model Is Nothing Then Return Nothing
            Return model.MultiActivityDiscountMaxNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo","Multi Activity Discount Max No")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Example: MaxNo 3 in View mode gives True, while 0 or no lookup gives
                            ' False.
                            If Me.ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            ' SendWithdrawalEmail is read straight from the lookup, and a missing lookup gives
            ' False.
            If model Is Nothing Then Return Nothing
            Return model.SendWithdrawalEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_SendWithdrawalEmail", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("SendWithdrawalEmail","Send Withdrawal Email")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' ViewMode does not change the result here: Create, Edit and every other mode
                    ' all return True.
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.SendTransferEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_SendTransferEmail", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("SendTransferEmail","Send Transfer Email")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other e-mail flags, the value itself is never consulted, so only
                    ' the hook can hide this field.
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.SendNextLessonEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim myValue As String = ""
            ' The hook key ServiceType_SendNextLessonEmail matches the property name, while the
            ' language key drops the prefix.
            if UserGetLabelDsc("ServiceType_SendNextLessonEmail", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("SendNextLessonEmail","Send Next Lesson Email")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", myValue) = false then
                ' The fallback caption is the column name split into words. It is passed as the
                ' default to the language lookup and matters only when the hook declines.
                myValue = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail","Send Withdrawal And Transfer To Teacher Email")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.SendResourceAssignedEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail","Send Resource Assigned Email")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible() As Boolean
        Get
            ' The hook key is the property name without _Visible, and an unexpected result hides
            ' the field.
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As Guid?
        Get
            ' As with NoteOfInterestArea, design mode returns a non-null Guid, so the field counts
            ' as set at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            ' Nothing here is a null Guid?, which ResourceServiceType_Visible tests with Is
            ' Nothing.
            Return model.ResourceServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_ResourceServiceType", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("ResourceServiceType","Resource Service Type")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a null ResourceServiceType hides the field, and any
                            ' non-null Guid shows it.
                            If Me.ServiceType_ResourceServiceType Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows up to 4000 characters for AssignmentInfo, against 50 for the delegate
    ''' type columns.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.AssignmentInfo
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim myValue As String = ""
            if UserGetLabelDsc("ServiceType_AssignmentInfo", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("AssignmentInfo","Assignment Info")
            end if
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A blank or missing AssignmentInfo hides the field in View mode, and
                            ' text of any length shows it.
                            If Me.ServiceType_AssignmentInfo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ApplicationText follows the same value pattern as AssignmentInfo, with the same
    ''' 4000-character attribute limit.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            ' Design mode short-circuits before the lookup is read and returns a named
            ' placeholder.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            Dim model As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If model Is Nothing Then Return Nothing
            Return model.ApplicationText
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim myValue As String = ""
            ' As with the other labels, a hook returning True wins. Otherwise the language string
            ' keyed by ApplicationText is used, with Application Text as its default.
            if UserGetLabelDsc("ServiceType_ApplicationText", myValue) = false then
                myValue = XperiosLanguage.GetLanguageString("ApplicationText","Application Text")
            end if
            Return myValue
        End Get
    End Property
End Class
