' Exposes read-only fields of the service type linked to a discount code, so a view can bind to
' each one. Each field has a value getter that reads from ServiceType_ServiceTypeLK, a _Label
' getter and a _Visible getter, and some fields also have a _Formatted getter. The value getter
' returns a fixed placeholder in design mode and otherwise reads the lookup through a
' null-conditional access. The label, visibility and formatting getters first ask the
' UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue hooks with the field's key,
' and fall back to built-in rules only when the hook declines. The CreateMode visibility rules
' read the value getter, so both depend on the same lookup state.
Imports Tortenix.Xperios.Models

Partial Public Class DiscountCodeViewModel


    ''' <summary>
    ''' Visibility is decided in three tiers. An explicit Hide or Show from the
    ''' UserCodeCheckVisibility hook wins outright. Notspecified falls through to a default rule
    ''' based on ViewMode and the field's current value. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get

            ' The key passed is the property name without the _Visible suffix, and the other
            ' getters for this field use the same key. Renaming the property without changing this
            ' string would stop the hook from applying.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    ' Only CreateMode looks at the value. In every other view mode, Notspecified
                    ' always shows the field, so a blank value stays visible there.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' VB's = operator treats a Nothing string as equal to "". A missing
                        ' lookup, a Nothing column and a zero-length text therefore all hide the
                        ' field in CreateMode. In design mode the value is the placeholder text
                        ' from its getter, so the field shows.
                        If Me.ServiceType_DelegateType3 = "" Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                ' This branch catches enum members other than Hide, Show and Notspecified. Any
                ' value the hook adds later is treated as hidden.
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The trailing comment and the MaxLength argument both record a length of 50 for the
    ''' DelegateType4 column of tblServiceType. If the column length changes, both need updating
    ''' together.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)> ' Ref, DelegateType4_REF, Default lenght equalt 50, User maxlenght equalt 50
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
#If xpEOP = 0 Then

            ' This body is compiled only when the xpEOP constant is 0. Under any other value the
            ' getter has no Return, so it yields the type's default, which is Nothing for this
            ' String. The same applies to every value getter in this class.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DelegateType4 Value)"
            Else
                ' The ?. operator returns Nothing instead of throwing when no service type is
                ' loaded in ServiceType_ServiceTypeLK. The visibility getter then sees Nothing.
                Return Me.ServiceType_ServiceTypeLK?.DelegateType4
            End If

#End If
        End Get
    End Property
    ''' <summary>
    ''' Label text has two sources. If UserGetLabelDsc returns True, ret is returned as the hook
    ''' left it. Otherwise the language table is searched for the bare column name, and the second
    ''' argument is the English fallback text.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim ret As String = ""
            ' The lookup key is the prefixed property key, "ServiceType_DelegateType4". The
            ' language key on the next line is the unprefixed column name. The two keys are
            ' deliberately different strings.
            If UserGetLabelDsc("ServiceType_DelegateType4", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The tiers match DelegateType3. The default CreateMode rule hides this text field while it is
    ''' Nothing or empty and shows it once it has text. In edit or other modes the field is shown
    ''' whatever its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' For example, a loaded service type with DelegateType4 = "X" in
                        ' CreateMode returns True. With no service type loaded, the getter returns
                        ' Nothing, which compares equal to "" here, so the result is False.
                        If Me.ServiceType_DelegateType4 = "" Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The trailing comment says only "Ref". No MaxLength is passed, since the value is a Boolean
    ''' flag.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ShowInCatalog")> ' Ref, 
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
#If xpEOP = 0 Then

            ' Design mode returns False, so previews render this flag unchecked.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The lookup value is returned as the property's Boolean type.
                Return Me.ServiceType_ServiceTypeLK?.ShowInCatalog
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_ShowInCatalog", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Both ViewMode branches return True, so a Boolean flag has no empty state to hide on. Only an
    ''' explicit Hide from the hook, or an unknown enum value, hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This property is a nullable Guid, so a missing lookup or a missing column value both surface
    ''' as Nothing rather than a value.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "NoteOfInterestArea")> ' Ref, 
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If ServiceType_ServiceTypeLK is Nothing, the ?. access short-circuits and the
                ' Guid? has no value.
                Return Me.ServiceType_ServiceTypeLK?.NoteOfInterestArea
            End If

#End If
        End Get
    End Property
    ''' <summary>
    ''' Same two-step label resolution as the other fields. The language key is "NoteOfInterestArea"
    ''' with the default text "Note Of Interest Area".
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' This is the Guid variant of the CreateMode rule: emptiness is tested with Is Nothing instead
    ''' of comparison with "".
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' The field is hidden in CreateMode when no area Guid is present,
                        ' including when no service type is loaded at all. Any Guid with a value
                        ' shows the field.
                        If Me.ServiceType_NoteOfInterestArea Is Nothing Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The trailing comment records a default of False for this column. The design-mode branch
    ''' below returns the same value.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")> ' Ref, Default value False
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' This reads the flag from the loaded service type, with the same null-conditional
                ' access as the other value getters.
                Return Me.ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' As with the other Boolean flags, Notspecified yields True in every view mode. This field
    ''' shows unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a one-character code column, capped by MaxLength:=1. Its codes are turned into words
    ''' by the _Formatted getter below.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)> ' Ref, MultiActivityDiscountType_REF, Default lenght equalt 1, User maxlenght equalt 1
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode code is "N". A designer preview of the formatted property
                ' therefore reads "None".
                Return "N"
            Else
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountType
            End If

#End If
        End Get
    End Property
    ''' <summary>
    ''' This getter turns the stored code into a display word. A hook gets first refusal through
    ''' UserGetFormattedValue. Otherwise the built-in mapping is used: "N" becomes "None", "P"
    ''' becomes "Percentage" and "V" becomes "Value".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim ret As String = ""
            ' When the hook returns True, its text in ret is used and the built-in mapping is
            ' skipped entirely.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", ret) = False Then

                ' A Nothing code is checked first and yields "". This happens when no service type
                ' is loaded or the column is unset.
                If Me.ServiceType_MultiActivityDiscountType Is Nothing Then
                    ret = ""
                Else
                    ' The Select Case compares the whole string, so only the exact single
                    ' characters "N", "P" and "V" match. For example, "p" or "P " falls to Case
                    ' Else.
                    Select Case Me.ServiceType_MultiActivityDiscountType
                        Case "N"
                            ret = "None"
                        Case "P"
                            ret = "Percentage"
                        Case "V"
                            ret = "Value"
                        ' Any code outside the three known ones formats as "", so an unrecognised
                        ' value shows as blank rather than raising an error.
                        Case Else
                            ret = ""
                    End Select
                End If

            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' This field follows the string rule on the raw code, not on the formatted word. A code of "Q"
    ''' counts as non-empty and shows in CreateMode, even though it formats as "".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' The test is on ServiceType_MultiActivityDiscountType itself. A Nothing
                        ' code compares equal to "", so it hides the field in CreateMode.
                        If Me.ServiceType_MultiActivityDiscountType = "" Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This getter controls whether the "None" choice of the discount-type code is shown. Its key
    ''' adds the _None suffix to the field key, so the hook can hide individual choices.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Sub-choices have no ViewMode or value rule. Notspecified simply shows them.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This covers the "P" / Percentage choice, with the same hook-only rule as the None choice
    ''' above.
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
    ''' This covers the "V" / Value choice. All three choice getters return True unless the hook
    ''' says Hide or returns an unlisted enum value.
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
    ''' This is a Single column whose recorded default is 1, and the design-mode branch returns that
    ''' default.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "MultiActivityDiscountValue")> ' Ref, Default value 1
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The lookup value is returned as the property's Single type.
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
            End If

#End If
        End Get
    End Property
    ''' <summary>
    ''' There is no code mapping here. Unless the hook supplies text, the number is formatted as is.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", ret) = False Then
                ' String interpolation formats the Single with the current culture. For example, 1
                ' gives "1", while 0.5 gives "0.5" or "0,5" depending on that culture.
                ret = $"{Me.ServiceType_MultiActivityDiscountValue}"
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The numeric variant of the CreateMode rule hides the field while the value is exactly 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        ' For example, a value of 0.25 shows, 0 hides, and the design-mode value
                        ' of 1 shows. Only exact zero counts as empty.
                        If Me.ServiceType_MultiActivityDiscountValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is another Single column with a recorded default of 1. Its getters mirror
    ''' MultiActivityDiscountValue one for one.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "MultiActivityAdultDiscount")> ' Ref, Default value 1
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
            End If

#End If
        End Get
    End Property
    ''' <summary>
    ''' Hook text wins here as well. The fallback is culture-formatted interpolation of the Single,
    ''' with no unit or percent sign added.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", ret) = False Then
                ret = $"{Me.ServiceType_MultiActivityAdultDiscount}"
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Hidden in CreateMode only when the value is exactly 0. Otherwise it is shown, unless the
    ''' hook decides.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        ' This comparison reads the value getter, so outside design mode a loaded
                        ' service type with this field at 0 hides it in CreateMode.
                        If Me.ServiceType_MultiActivityAdultDiscount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is an Integer column with a recorded default of 1. Unlike the Single fields, it has no
    ''' _Formatted getter.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")> ' Ref, Default value 1
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The lookup value is returned as the property's Integer type.
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
            End If

#End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the language key "MultiActivityDiscountMaxNo" when UserGetLabelDsc
    ''' does not supply text.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The zero rule applies to this count too. In CreateMode a maximum of 0 hides the field and
    ''' any other integer shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        If Me.ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a Boolean flag with a recorded default of False. Design mode returns that default.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendWithdrawalEmail")> ' Ref, Default value False
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The lookup value is returned as the property's Boolean type.
                Return Me.ServiceType_ServiceTypeLK?.SendWithdrawalEmail
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Notspecified shows the field in every view mode, so only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is another Boolean flag with default False. It follows the same value, label and
    ''' visibility pattern as SendWithdrawalEmail.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendTransferEmail")> ' Ref, Default value False
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return Me.ServiceType_ServiceTypeLK?.SendTransferEmail
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", ret) = False Then
                ' The fallback label is looked up under "SendTransferEmail", with "Send Transfer
                ' Email" as the default text.
                ret = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' There is no value-based hiding here. A False flag stays visible in CreateMode, unlike the
    ''' text, Guid and numeric fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a Boolean flag with a default of False, read from the loaded service type outside
    ''' design mode.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendNextLessonEmail")> ' Ref, Default value False
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return Me.ServiceType_ServiceTypeLK?.SendNextLessonEmail
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Notspecified gives True in both branches, so only Hide or an unknown enum value hides this
    ''' flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a Boolean flag with a default of False. Its language key repeats the full column
    ''' name "SendWithdrawalAndTransferToTeacherEmail".
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")> ' Ref, Default value False
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return Me.ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' This follows the same always-visible default as the other Boolean flags. The hook key is the
    ''' full prefixed property name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a Boolean flag with a default of False, returned from the lookup through the
    ''' null-conditional access.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendResourceAssignedEmail")> ' Ref, Default value False
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return Me.ServiceType_ServiceTypeLK?.SendResourceAssignedEmail
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' This flag is visible by default in every mode. The ViewMode test here does not change the
    ''' result.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a nullable Guid column like NoteOfInterestArea, with design mode returning a fixed
    ''' parsed Guid.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ResourceServiceType")> ' Ref, 
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result has no value whenever ServiceType_ServiceTypeLK is Nothing or its
                ' ResourceServiceType is unset.
                Return Me.ServiceType_ServiceTypeLK?.ResourceServiceType
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' In CreateMode the field is hidden while no Guid is present. In other modes it is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' Is Nothing tests the nullable's HasValue. Any assigned Guid therefore
                        ' counts as present for visibility.
                        If Me.ServiceType_ResourceServiceType Is Nothing Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a long text column, capped at 4000 by MaxLength. It is followed by two more text
    ''' columns of the same length.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)> ' Ref, AssignmentInfo_REF, Default lenght equalt 4000, User maxlenght equalt 4000
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode placeholder is non-empty text, so previews show the field in
                ' CreateMode.
                Return "(AssignmentInfo Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.AssignmentInfo
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' This uses the string form of the CreateMode rule: hidden while the text is Nothing or empty,
    ''' shown otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' A single space is not equal to "", so whitespace-only text still shows
                        ' the field.
                        If Me.ServiceType_AssignmentInfo = "" Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a 4000-character text column. Its getters repeat the AssignmentInfo pattern with the
    ''' key "ServiceType_ApplicationText".
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)> ' Ref, ApplicationText_REF, Default lenght equalt 4000, User maxlenght equalt 4000
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationText Value)"
            Else
                ' This returns Nothing when no service type is loaded, and the visibility rule
                ' below treats that as empty.
                Return Me.ServiceType_ServiceTypeLK?.ApplicationText
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The field is shown when UserCodeCheckVisibility returns Show, or when it returns
    ''' Notspecified outside CreateMode. With Notspecified in CreateMode, it is shown only when the
    ''' text is non-empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' For example, text of "Apply now" shows the field in CreateMode, while
                        ' Nothing or "" hides it.
                        If Me.ServiceType_ApplicationText = "" Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a 4000-character text column with the same value, label and visibility pattern as
    ''' ApplicationText.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)> ' Ref, AcceptedText_REF, Default lenght equalt 4000, User maxlenght equalt 4000
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return "(AcceptedText Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.AcceptedText
            End If

#End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The tiers are the same as for the other text fields. Only the hook key
    ''' "ServiceType_AcceptedText" differs.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    If Me.ViewMode = ViewModeEnum.CreateMode Then
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        ' Nothing and "" compare equal under VB string =, so a missing lookup
                        ' hides this field in CreateMode.
                        If Me.ServiceType_AcceptedText = "" Then Return False
                        Return True
#Disable Warning BC42016 ' Conversion from string to type '?' is not supported.
                    Else
#Enable Warning BC42016 ' Conversion from string to type '?' is not supported.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' This is a 4000-character text column. In design mode the getter returns the placeholder
    ''' "(OfferAcceptanceInfo Value)".
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)> ' Ref, OfferAcceptanceInfo_REF, Default lenght equalt 4000, User maxlenght equalt 4000
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
#If xpEOP = 0 Then

            If Bootstrapper.IsDesignMode = True Then
                Return "(OfferAcceptanceInfo Value)"
            Else
                ' This reads the text from the loaded service type, or returns Nothing if none is
                ' loaded.
                Return Me.ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
            End If

#End If
        End Get
    End Property
    ''' <summary>
    ''' If UserGetLabelDsc declines, the label comes from the language key "OfferAcceptanceInfo",
    ''' with "Offer Acceptance Info" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return ret
        End Get
    End Property


End Class
