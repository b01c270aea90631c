' Presents read-only service-type settings of the PupilConsent3ServiceType entry to the UI. Each
' value is read from the PupilConsent3ServiceType_ServiceTypeLK lookup object on every get, or
' from a fixed placeholder when Bootstrapper.IsDesignMode is set. Around each value sit companion
' getters keyed by the same property-name string. A Label prefers UserGetLabelDsc and falls back
' to XperiosLanguage, and a Formatted text prefers UserGetFormattedValue. A Visible flag prefers
' UserCodeCheckVisibility and otherwise falls back on ViewMode and the value itself. Nothing is
' stored here, so every result follows the lookup object and ViewMode as they are at the moment of
' the get.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConfigurationViewModel

#Region "Properties"

#Region "PupilConsent3ServiceType_NoteOfInterestArea"

    ''' <summary>
    ''' Tests a nullable value with HasValue rather than comparing it with an empty string or zero.
    ''' In View mode a null hides the field, while any value that is present shows it, even a
    ''' default one.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' The key is the property name without the _Visible suffix, and any user or role rule
            ' for this field must use the same string. Renaming the property without changing this
            ' literal leaves such a rule attached to the old name.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_NoteOfInterestArea")
                ' An explicit Hide or Show from the user/role code wins over every ViewMode rule
                ' below, so a rule can force an empty field into view or hide a filled one.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' With no user/role rule, the decision passes to ViewMode. The field is hidden
                ' only when the mode is View and the value is absent.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Worked case: in View mode a null value gives False and any held
                            ' value gives True. Outside View mode the value is not consulted at
                            ' all.
                            If Not PupilConsent3ServiceType_NoteOfInterestArea.HasValue Then
                                result = False
                            Else
                                result = True
                            End If
                        ' Any mode other than View shows the field whatever its value, so an empty
                        ' field stays on screen there.
                        Case Else
                            result = True
                    End Select
                ' Any CheckVisibilityEnum member other than Hide, Show or Notspecified lands here
                ' and hides the field. A member added to that enum hides every field until this
                ' Select handles it.
                Case Else
                    result = False
            End Select

            ' Every branch of the Select assigns result, so the False that Dim gives it is never
            ' what decides the return.
            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_RequestAdditionalContactsIfAdult"

    ''' <summary>
    ''' VSEditor pairs the property with the RequestAdditionalContactsIfAdult column of
    ''' tblServiceType. The property has only a getter, so this view model never writes that column.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property PupilConsent3ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup object yields False, which cannot be told apart from a stored False
            ' by reading this property.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent3ServiceType_ServiceTypeLK.RequestAdditionalContactsIfAdult)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_RequestAdditionalContactsIfAdult Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            ' Starts empty, so that when UserGetLabelDsc returns True the text it leaves in
            ' propertyLabel is returned unchanged.
            Dim propertyLabel As String = ""

            ' The override key keeps the PupilConsent3ServiceType_ prefix, while the language key
            ' below drops it. 'PupilConsent3ServiceType_RequestAdditionalContactsIfAdult' is
            ' looked up for an override, and 'RequestAdditionalContactsIfAdult' for a translation.
            If Not UserGetLabelDsc("PupilConsent3ServiceType_RequestAdditionalContactsIfAdult", propertyLabel) Then
                ' The second argument is the English text handed to GetLanguageString as its
                ' default for this key. It is only reached when no user label override applies.
                propertyLabel = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_RequestAdditionalContactsIfAdult UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' Boolean flags have no empty state, so the Notspecified branch below shows them in
            ' every ViewMode. A flag that is False still appears in View mode.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        ' The inner Select has only Case Else, so ViewMode has no effect here.
                        ' When no user/role rule applies, result is True in every mode.
                        Case Else
                            result = True
                    End Select
                ' Same catch-all as the other Visible getters: an enum value outside the three
                ' handled members hides the field.
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_MultiActivityDiscountType"

    ''' <summary>
    ''' MaxLength:=1 matches the one-character codes 'N', 'P' and 'V' that the Formatted getter
    ''' below decodes.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountType As String
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return "N"
            ' Unlike the Boolean getters, a missing lookup object gives Nothing here rather than a
            ' default code. The Formatted getter turns that Nothing into an empty text.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.MultiActivityDiscountType)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_MultiActivityDiscountType Formatted
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            ' Starts empty, so an override from UserGetFormattedValue is returned as it leaves
            ' result. Otherwise the value is decoded below.
            Dim result As String = ""

            'Check if value has been set in GetFormattedValue event
            If UserGetFormattedValue("PupilConsent3ServiceType_MultiActivityDiscountType", result) = False Then

                'Use Default Formatting
                If PupilConsent3ServiceType_MultiActivityDiscountType Is Nothing Then
                    ' In VB a Nothing string would match none of the codes and reach Case Else,
                    ' which also gives ''. This guard returns the same text without entering the
                    ' Select.
                    result = ""
                    Return result
                End If

                ' Worked example: a stored 'P' gives 'Percentage' and 'V' gives 'Value'. The
                ' designer placeholder 'N' reads 'None' when no override applies.
                Select Case PupilConsent3ServiceType_MultiActivityDiscountType
                    ' These display strings are fixed English text, unlike the labels, which pass
                    ' through XperiosLanguage.
                    Case "N"
                        result = "None"
                    Case "P"
                        result = "Percentage"
                    Case "V"
                        result = "Value"
                    ' Any other code yields an empty text rather than the raw code, so an
                    ' unrecognised value looks the same as no value at all.
                    Case Else
                        result = ""
                End Select

            End If

            ' An override from UserGetFormattedValue is returned as is, without the N/P/V decoding
            ' above.
            Return result

        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_MultiActivityDiscountType Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim propertyLabel As String = ""

            ' Same override-then-language pattern as the other labels. The override and language
            ' keys differ only by the PupilConsent3ServiceType_ prefix.
            If Not UserGetLabelDsc("PupilConsent3ServiceType_MultiActivityDiscountType", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_MultiActivityDiscountType UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' This Visible flag governs the field as a whole. Its three choices each have their
            ' own Visible getter and key further down.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to ''. So in View mode
                            ' both a missing lookup object and an empty code hide the field, while
                            ' 'N' keeps it visible even though it formats as 'None'.
                            If PupilConsent3ServiceType_MultiActivityDiscountType = "" Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_MultiActivityDiscountType None UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' This key and the two that follow carry a _None, _Percentage or _Value suffix.
            ' User/role code can therefore hide single choices of the discount type separately
            ' from the field itself.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' With no rule set, each choice is shown in every ViewMode and whatever code is
                ' currently stored. No View-mode emptiness test applies to the choices.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    result = True
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_MultiActivityDiscountType Percentage UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' Independent of the _None and _Value keys: hiding Percentage leaves the other two
            ' choices governed by their own rules.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    result = True
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_MultiActivityDiscountType Value UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' Last of the three choice keys; the same Hide, Show and Notspecified handling applies
            ' as for _None and _Percentage.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    result = True
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_MultiActivityDiscountValue"

    ''' <summary>
    ''' The designer placeholder is 1, which is non-zero, so the View-mode zero test below does not
    ''' hide it.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountValue As Single
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return 1
            ' Each get re-reads the lookup object, so the value, its Formatted text and its
            ' Visible flag all reflect what PupilConsent3ServiceType_ServiceTypeLK holds at that
            ' moment.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.MultiActivityDiscountValue)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_MultiActivityDiscountValue Formatted
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim result As String = ""

            'Check if value has been set in GetFormattedValue event
            If UserGetFormattedValue("PupilConsent3ServiceType_MultiActivityDiscountValue", result) = False Then
                ' Interpolation with no format string uses the current culture. For example, 2.5
                ' becomes '2.5' or '2,5' depending on the decimal separator, 0 becomes '0', and
                ' nothing is rounded or suffixed here.
                result = $"{PupilConsent3ServiceType_MultiActivityDiscountValue}"
            End If

            Return result

        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_MultiActivityDiscountValue Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_MultiActivityDiscountValue", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_MultiActivityDiscountValue UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a discount of exactly 0 counts as empty and hides the
                            ' field. Values such as 0.5 or a negative number keep it visible.
                            If PupilConsent3ServiceType_MultiActivityDiscountValue = 0 Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_MultiActivityAdultDiscount"

    ''' <summary>
    ''' Same lookup pattern as MultiActivityDiscountValue and the same Single type, with 1 as the
    ''' designer placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityAdultDiscount As Single
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.MultiActivityAdultDiscount)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_MultiActivityAdultDiscount Formatted
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim result As String = ""

            'Check if value has been set in GetFormattedValue event
            If UserGetFormattedValue("PupilConsent3ServiceType_MultiActivityAdultDiscount", result) = False Then
                ' Plain culture-dependent interpolation, as for MultiActivityDiscountValue. An
                ' override from UserGetFormattedValue replaces it entirely.
                result = $"{PupilConsent3ServiceType_MultiActivityAdultDiscount}"
            End If

            Return result

        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_MultiActivityAdultDiscount Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_MultiActivityAdultDiscount", propertyLabel) Then
                ' Falls back to the language entry 'MultiActivityAdultDiscount', not to the full
                ' property name used for the override.
                propertyLabel = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_MultiActivityAdultDiscount UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Exact comparison with 0 on a Single: only a true zero hides the
                            ' field in View mode, and a tiny non-zero value still shows it.
                            If PupilConsent3ServiceType_MultiActivityAdultDiscount = 0 Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_MultiActivityDiscountMaxNo"

    ''' <summary>
    ''' Integer-typed, with 1 as the designer placeholder. This region pairs the value with a Label
    ''' and a Visible flag only.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.MultiActivityDiscountMaxNo)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_MultiActivityDiscountMaxNo Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_MultiActivityDiscountMaxNo", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_MultiActivityDiscountMaxNo UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a maximum of 0 counts as unset and hides the field. A
                            ' value of 1 or more shows it.
                            If PupilConsent3ServiceType_MultiActivityDiscountMaxNo = 0 Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_SendWithdrawalEmail"

    ''' <summary>
    ''' First of five Boolean email flags below. Each reads its member from the lookup object and
    ''' falls back to False, both when the object is missing and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendWithdrawalEmail As Boolean
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return False
            ' The False returned for a missing lookup object is the same value the designer sees,
            ' so the flag reads as off in both cases.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent3ServiceType_ServiceTypeLK.SendWithdrawalEmail)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_SendWithdrawalEmail Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendWithdrawalEmail", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_SendWithdrawalEmail UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' As with other Boolean flags, only an explicit Hide from user/role code can remove
            ' this field from view.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        ' Only Case Else is present, so every ViewMode shows the flag when no rule
                        ' is set.
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_SendTransferEmail"

    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendTransferEmail As Boolean
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return False
            ' Same fallback as SendWithdrawalEmail: no lookup object means False.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent3ServiceType_ServiceTypeLK.SendTransferEmail)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_SendTransferEmail Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendTransferEmail_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendTransferEmail", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_SendTransferEmail UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendTransferEmail_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' Keyed by the full property name; the language key for the label below is just
            ' 'SendTransferEmail'.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        ' The flag is shown in every ViewMode when no user/role rule applies.
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_SendNextLessonEmail"

    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendNextLessonEmail As Boolean
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads SendNextLessonEmail from the lookup object, or False when there is none.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent3ServiceType_ServiceTypeLK.SendNextLessonEmail)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_SendNextLessonEmail Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendNextLessonEmail", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_SendNextLessonEmail UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' A True or False flag is visible unless user/role code returns Hide or an unhandled
            ' enum value.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail"

    ''' <summary>
    ''' The column name, property suffix and language key all use the same text,
    ''' 'SendWithdrawalAndTransferToTeacherEmail'.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent3ServiceType_ServiceTypeLK.SendWithdrawalAndTransferToTeacherEmail)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail", propertyLabel) Then
                ' The long English default is used only when UserGetLabelDsc supplies no label.
                propertyLabel = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' Same Boolean visibility rules: Show or Notspecified displays the flag, and Hide or
            ' any other value hides it.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_SendResourceAssignedEmail"

    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendResourceAssignedEmail As Boolean
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return False
            ' Falls back to False when no lookup object is present, matching the design-mode
            ' value.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent3ServiceType_ServiceTypeLK.SendResourceAssignedEmail)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_SendResourceAssignedEmail Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendResourceAssignedEmail", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_SendResourceAssignedEmail UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            ' Last of the Boolean email flags; visibility depends only on the user/role result and
            ' never on the flag's own value.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_ResourceServiceType"

    ''' <summary>
    ''' ResourceServiceType is a nullable Guid. Its visibility uses HasValue, as NoteOfInterestArea
    ''' does, rather than an empty-string or zero test.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property PupilConsent3ServiceType_ResourceServiceType As Guid?
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns the lookup object's ResourceServiceType as a Guid?, or Nothing when the
            ' object itself is missing.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.ResourceServiceType)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_ResourceServiceType Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ResourceServiceType_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_ResourceServiceType", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_ResourceServiceType UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ResourceServiceType_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode the field is hidden only when this result has no value.
                            ' A Guid that is present shows the field whatever its contents.
                            If Not PupilConsent3ServiceType_ResourceServiceType.HasValue Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_AssignmentInfo"

    ''' <summary>
    ''' MaxLength:=4000 also appears on the three text regions that follow. The getters themselves
    ''' never shorten the text, so the limit lives only in the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_AssignmentInfo As String
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            ' The design-mode branch returns a bracketed placeholder naming the column, so the
            ' designer shows '(AssignmentInfo Value)' instead of blank text.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.AssignmentInfo)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_AssignmentInfo Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AssignmentInfo_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_AssignmentInfo", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_AssignmentInfo UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AssignmentInfo_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB string equality counts Nothing as ''. An absent lookup object and
                            ' an empty text both hide the field in View mode, but text made only
                            ' of spaces is not '' and stays visible.
                            If PupilConsent3ServiceType_AssignmentInfo = "" Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_ApplicationText"

    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_ApplicationText As String
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            ' A missing lookup object gives Nothing, which the View-mode test below treats the
            ' same as an empty text.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.ApplicationText)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_ApplicationText Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ApplicationText_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_ApplicationText", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_ApplicationText UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ApplicationText_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Same rule as AssignmentInfo: in View mode the field is shown only
                            ' when the text is non-empty, and outside View mode it is shown
                            ' regardless.
                            If PupilConsent3ServiceType_ApplicationText = "" Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_AcceptedText"

    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_AcceptedText As String
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            ' Reads AcceptedText from the lookup object; the design-mode placeholder is
            ' '(AcceptedText Value)'.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.AcceptedText)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_AcceptedText Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AcceptedText_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_AcceptedText", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_AcceptedText UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AcceptedText_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Comparison with '' hides both Nothing and an empty string in View
                            ' mode. Any other text, however short, keeps the field.
                            If PupilConsent3ServiceType_AcceptedText = "" Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_OfferAcceptanceInfo"

    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_OfferAcceptanceInfo As String
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            ' Same pattern as the other long-text fields: the lookup object's OfferAcceptanceInfo,
            ' or Nothing when the object is missing.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.OfferAcceptanceInfo)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_OfferAcceptanceInfo Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_OfferAcceptanceInfo", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_OfferAcceptanceInfo UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty or absent OfferAcceptanceInfo hides the field.
                            ' Hide or Show from user/role code overrides this test either way.
                            If PupilConsent3ServiceType_OfferAcceptanceInfo = "" Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            Return result

        End Get
    End Property

#End Region

#Region "PupilConsent3ServiceType_WithdrawalEmailText"

    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_WithdrawalEmailText As String
        Get
            'Return the value from the LK ServiceTypeLK
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            ' Last long-text value: WithdrawalEmailText from the lookup object, or Nothing when
            ' there is none.
            Return If(PupilConsent3ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent3ServiceType_ServiceTypeLK.WithdrawalEmailText)
        End Get
    End Property

    ''' <summary>
    '''  PupilConsent3ServiceType_WithdrawalEmailText Label
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim propertyLabel As String = ""

            If Not UserGetLabelDsc("PupilConsent3ServiceType_WithdrawalEmailText", propertyLabel) Then
                propertyLabel = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If

            Return propertyLabel

        End Get

    End Property

    ''' <summary>
    ''' PupilConsent3ServiceType_WithdrawalEmailText UI Visibility Determination
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            'Checking if User/Role Code left property visible
            Dim result As Boolean

            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Calling
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Worked case in View mode: Nothing or '' gives False, and 'x' gives
                            ' True. In any other mode the text is not consulted.
                            If PupilConsent3ServiceType_WithdrawalEmailText = "" Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select

            ' Returns the flag computed above; no state is changed, so repeated gets give the same
            ' answer until the lookup object, ViewMode or user/role rules change.
            Return result

        End Get
    End Property

#End Region

#End Region

End Class
