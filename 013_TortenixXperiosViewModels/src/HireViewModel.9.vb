' Exposes fields of a hire's debtor and discount-code records as read-only properties for a view
' to bind to. Value properties read the discount-code lookup (DiscountCodeID_DiscountCodeLK)
' through the null-conditional operator, and they return fixed sample values when
' Bootstrapper.IsDesignMode is set, so a designer can render the view with no data loaded. Each
' _Label property asks UserGetLabelDsc first and falls back on XperiosLanguage, and each
' _Formatted property asks UserGetFormattedValue first. Each _Visible property asks
' UserCodeCheckVisibility first, then ViewMode, then the field's own value. No result is stored,
' so every getter recomputes on each read and a binding sees a change only when it reads again.
Imports Tortenix.Xperios.Core
Partial Public Class HireViewModel

#Region "CUSTOM CODE"

#End Region

#Region "BASEMODEL"

    ''' <summary>
    ''' Each related field appears as a value property plus _Label and _Visible companions, and
    ''' sometimes a _Formatted one. A user label override wins. When UserGetLabelDsc returns False,
    ''' the language string keyed by the bare column name is used, with the English text as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            ' result starts as "" and is passed to UserGetLabelDsc with the field's full prefixed
            ' name. The label is taken from result only when that call returns True, so the
            ' language lookup runs only when no user label applies.
            Dim result As String = ""
            ' The user-label key carries the "Debtor_" prefix but the language key is the bare
            ' column "FinanceEmail". A user label therefore targets this one field, while a
            ' translation of "FinanceEmail" reaches every field whose label falls back on that
            ' same key.
            If UserGetLabelDsc("Debtor_FinanceEmail", result) = False Then result = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Precedence: a user Hide or Show setting decides outright, and only Notspecified falls
    ''' through to the view mode. In View mode an empty value hides the field; in every other mode
    ''' the field is shown even when empty.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            ' The same prefixed name is used for UserCodeCheckVisibility as for UserGetLabelDsc,
            ' so both user settings for one field are looked up under one name.
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so the field is
                            ' hidden in View mode both when the debtor has no finance email and
                            ' when the hire has no debtor lookup loaded at all.
                            If Debtor_FinanceEmail = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a CheckVisibilityEnum value other than the three handled above, and
            ' such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This follows the same two-step lookup as Debtor_FinanceEmail_Label: the full name
    ''' "Debtor_Mobile1" for a user label, the bare "Mobile1" for the language string, and "Mobile
    ''' 1" when no translation exists.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", result) = False Then result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' This uses the same precedence as Debtor_FinanceEmail_Visible. In View mode, Nothing or ""
    ''' hides the field, while any other text shows it, even a single space, because " " is not
    ''' equal to "".
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Debtor_Mobile1 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", result) = False Then result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In View mode, only a Debtor_LandLine1 of Nothing or "" hides the field. The text is not
    ''' checked for being a valid number.
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Debtor_LandLine1 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "Zendevio Contact ID" is shown until a translation exists for the key
    ''' "ZendevioContactID" or a user label is set for "Debtor_ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", result) = False Then result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Here the emptiness test follows the Guid? type of Debtor_ZendevioContactID, not a string
    ''' comparison, as the View branch shows.
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Guid? fields are tested with Is Nothing rather than against "", so
                            ' any stored Guid counts as a value, including one read through a
                            ' missing lookup only when it is Nothing.
                            If Debtor_ZendevioContactID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The label follows the usual order: a user label for "Debtor_BlockAllCommunication" first,
    ''' then the language key "BlockAllCommunication", then the English text.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", result) = False Then result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Of the Debtor_ fields in this region, only this one and Debtor_Archive_Visible stay visible
    ''' in View mode whatever their value, because their inner Select Case has no View branch.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' There is no emptiness test here because a Boolean always has a value.
                        ' False is shown just like True unless a user setting hides the field.
                        Case Else
                            Return True
                    End Select
            End Select
            ' As in the other _Visible getters, this line is reached only when
            ' UserCodeCheckVisibility returns a value outside the three cases handled above.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This class has no Debtor_Archive value property, so the label and visibility depend only on
    ''' user settings, and only an explicit Hide suppresses the field. The language key "Archive" is
    ''' shared with DiscountCodeID_Archive_Label, so changing its translation changes both.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_Archive", result) = False Then result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select Case holds only Case Else, so it returns True for every
                    ' ViewMode, and reading ViewMode does not change the result.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties this value to tblDiscountCode.DiscountCode with a 50-character limit. The
    ''' lookup read below yields Nothing when the hire has no discount code, which hides the field
    ''' in View mode.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            ' The design-mode check runs first, so the designer gets the placeholder
            ' "(DiscountCode Value)" and DiscountCodeID_DiscountCodeLK is never read there.
            If (Bootstrapper.IsDesignMode) Then Return "(DiscountCode Value)"
            ' When DiscountCodeID_DiscountCodeLK is Nothing, the ?. operator returns Nothing
            ' instead of throwing. Otherwise the lookup's DiscountCode comes back as stored, with
            ' no trimming and no check against the 50-character limit.
            Return DiscountCodeID_DiscountCodeLK?.DiscountCode
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            ' The language key "DiscountCode" drops the "DiscountCodeID_" prefix, following the
            ' same bare-column rule as the Debtor_ labels.
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCode", result) = False Then result = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            ' A user Show setting outranks ViewMode, so it keeps this field visible in View mode
            ' even when the hire has no discount code and the value is Nothing.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The design-time placeholder is non-empty, so in the designer this
                            ' test shows the field even in View mode.
                            If DiscountCodeID_DiscountCode = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute sets MaxLength:=255 for the description, against 50 for DiscountCode. The
    ''' getter returns the lookup's text without applying either limit.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
        Get
            ' The placeholder "(DiscountCodeDsc Value)" keeps the design-time View-mode test at
            ' the visibility check non-empty, so the field is drawn in the designer.
            If (Bootstrapper.IsDesignMode) Then Return "(DiscountCodeDsc Value)"
            Return DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim result As String = ""
            ' The fallback is the same "Discount Code" text as DiscountCodeID_DiscountCode_Label,
            ' but under its own key "DiscountCodeDsc". The two labels only differ once a
            ' translation or a user label sets them apart.
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", result) = False Then result = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A description of Nothing, whether stored or caused by a missing
                            ' lookup, compares equal to "" and hides the field in View mode.
                            If DiscountCodeID_DiscountCodeDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that DiscountCodeID_DiscountCodeType_Formatted
    ''' maps.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            ' Returning "P" at design time makes DiscountCodeID_DiscountCodeType_Formatted show
            ' "Percentage" in the designer.
            If (Bootstrapper.IsDesignMode) Then Return "P"
            ' When the lookup is Nothing this yields Nothing, which
            ' DiscountCodeID_DiscountCodeType_Formatted turns into "" and
            ' DiscountCodeID_DiscountCodeType_Visible treats as empty in View mode.
            Return DiscountCodeID_DiscountCodeLK?.DiscountCodeType
        End Get
    End Property
    ''' <summary>
    ''' A user formatter wins. Otherwise the one-letter code maps to fixed English text: "P" gives
    ''' "Percentage", "V" gives "Value", and Nothing or any other code gives "". Unlike the labels,
    ''' these strings do not go through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, the whole mapping is skipped and the text
            ' it left in result is returned at the end, even when the code itself is Nothing.
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeType", result) = False Then
                ' DiscountCodeID_DiscountCodeType is read here and again by the Select Case, so
                ' the lookup is consulted twice in one call. The early return gives the same ""
                ' that Case Else would give for Nothing.
                If DiscountCodeID_DiscountCodeType Is Nothing Then Return ""

                Select Case DiscountCodeID_DiscountCodeType
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim result As String = ""
            ' The fallback "Discount Code Type" is used until a translation exists for the key
            ' "DiscountCodeType" or a user label is set for the prefixed name.
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeType", result) = False Then result = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            ' The raw one-letter code decides visibility here, not the _Formatted text, so a user
            ' formatter that returns "" does not hide the field.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unknown code such as "X" is still non-empty, so the field shows
                            ' here in View mode while the _Formatted property returns "" for it.
                            If DiscountCodeID_DiscountCodeType = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other _Visible properties, this one and
    ''' DiscountCodeID_DiscountCodeType_Value_Visible ignore ViewMode and the current
    ''' DiscountCodeType. They show unless a user setting hides them.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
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
    ''' This property shares the user-setting-only rule of
    ''' DiscountCodeID_DiscountCodeType_Percentage_Visible but under its own key, so hiding one
    ''' leaves the other shown.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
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
    ''' The attribute has no MaxLength because the value is a Single, not text.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
        Get
            ' The design value 1.00F is non-zero, so DiscountCodeID_DiscountCodeValue_Visible
            ' shows the field in View mode in the designer instead of hiding it as it would for 0.
            If (Bootstrapper.IsDesignMode) Then Return 1.00F
            Return DiscountCodeID_DiscountCodeLK?.DiscountCodeValue
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim result As String = ""
            ' A user formatter that returns True replaces the default text entirely, and result
            ' carries that text to the final Return.
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", result) = False Then
                ' String.Format with "{0}" uses the current culture and no fixed decimals, so 12.5
                ' becomes "12.5" or "12,5" depending on the culture, and the design-time 1.00F
                ' becomes "1".
                Return String.Format("{0}", DiscountCodeID_DiscountCodeValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim result As String = ""
            ' The fallback "Discount Code Value" applies only when neither a user label for
            ' "DiscountCodeID_DiscountCodeValue" nor a translation for "DiscountCodeValue" is
            ' found.
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", result) = False Then result = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            ' For example, with no user setting, a value of 12.5 shows the field in every mode,
            ' while 0 hides it only in View mode.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A discount value of exactly 0 hides the field in View mode, the same
                            ' as a hire with no discount code, so the display cannot tell a zero
                            ' discount apart from no discount.
                            If DiscountCodeID_DiscountCodeValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute has no MaxLength because NoOfUses is an Int32.
    ''' </summary>
    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Int32
        Get
            ' The design value 1 is non-zero, so DiscountCodeID_NoOfUses_Visible shows the field
            ' in View mode in the designer.
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return DiscountCodeID_DiscountCodeLK?.NoOfUses
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_NoOfUses", result) = False Then result = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' For example, NoOfUses 5 shows the field in View mode and 0 hides it there. In every other
    ''' mode any value shows unless the user setting is Hide.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' NoOfUses of 0 hides the field in View mode, just as a missing
                            ' discount code does.
                            If DiscountCodeID_NoOfUses = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Int32
        Get
            ' The design value 1 is non-zero, so the View-mode test in
            ' DiscountCodeID_NoUsed_Visible shows the field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return DiscountCodeID_DiscountCodeLK?.NoUsed
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_NoUsed", result) = False Then result = XperiosLanguage.GetLanguageString("NoUsed", "No Used")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' NoUsed is tested on its own, not against NoOfUses, so a code with NoUsed 3 and NoOfUses 3
    ''' still shows this field in View mode.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A code that has not been used yet (NoUsed = 0) hides this field in
                            ' View mode, so "never used" looks the same as "no code".
                            If DiscountCodeID_NoUsed = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            ' The placeholder "(Email Value)" is non-empty, so DiscountCodeID_Email_Visible shows
            ' the field in View mode in the designer.
            If (Bootstrapper.IsDesignMode) Then Return "(Email Value)"
            ' The email comes back exactly as the lookup holds it, with no format check and no use
            ' of the 100-character limit, or Nothing when there is no lookup.
            Return DiscountCodeID_DiscountCodeLK?.Email
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim result As String = ""
            ' The language key is the generic "Email", so any other field whose label falls back
            ' on that key shares this translation.
            If UserGetLabelDsc("DiscountCodeID_Email", result) = False Then result = XperiosLanguage.GetLanguageString("Email", "Email")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Only emptiness decides the View-mode result here. An email of Nothing or "" hides the field,
    ''' and the address's format plays no part.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If DiscountCodeID_Email = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            ' Guid.Parse gives a real Guid value rather than Nothing, so the Is Nothing test in
            ' DiscountCodeID_ServiceType_Visible is False and the field shows in View mode in the
            ' designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This returns the lookup's ServiceType Guid? as stored, or Nothing when
            ' DiscountCodeID_DiscountCodeLK is Nothing. No name is resolved for the Guid here.
            Return DiscountCodeID_DiscountCodeLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim result As String = ""
            ' The fallback is "Service Type" under the key "ServiceType". A user label for
            ' "DiscountCodeID_ServiceType" replaces both.
            If UserGetLabelDsc("DiscountCodeID_ServiceType", result) = False Then result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with the other Guid? lookups, only a missing value hides the
                            ' field in View mode. Any stored Guid shows it.
                            If DiscountCodeID_ServiceType Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            ' As with ServiceType, a parsed Guid is a value, so
            ' DiscountCodeID_ActivitySection_Visible shows the field in the designer even in View
            ' mode.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This yields Nothing either when the lookup is missing or when the lookup's
            ' ActivitySection is Nothing. The View-mode test treats both the same.
            Return DiscountCodeID_DiscountCodeLK?.ActivitySection
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ActivitySection", result) = False Then result = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A user Show setting keeps this field visible in View mode even when
    ''' DiscountCodeID_ActivitySection is Nothing.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If DiscountCodeID_ActivitySection Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            ' The same design-time rule as the other Guid? fields applies: any parsed Guid is
            ' non-Nothing, so View mode shows the field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This returns Nothing when DiscountCodeID_DiscountCodeLK is Nothing, which hides the
            ' field in View mode unless a user setting says Show.
            Return DiscountCodeID_DiscountCodeLK?.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ActivityLevel", result) = False Then result = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If DiscountCodeID_ActivityLevel Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            ' A parsed Guid is never Nothing, so the View-mode test in
            ' DiscountCodeID_Audition_Visible shows this field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.Audition
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim result As String = ""
            ' The key and the fallback text are both "Audition", so the fallback differs from the
            ' key only if a translation is added.
            If UserGetLabelDsc("DiscountCodeID_Audition", result) = False Then result = XperiosLanguage.GetLanguageString("Audition", "Audition")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If DiscountCodeID_Audition Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            ' A non-Nothing design value means DiscountCodeID_ExamSession_Visible shows the field
            ' in View mode in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ExamSession
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ExamSession", result) = False Then result = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only Nothing hides the field here. Any stored Guid counts as a value
                            ' and shows it in View mode.
                            If DiscountCodeID_ExamSession Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            ' As with the other Guid? fields, the parsed design value is not Nothing, so the
            ' View-mode test shows the field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.EventID
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim result As String = ""
            ' The fallback "Event ID" keeps the ID suffix of the column name, while the language
            ' key is the bare column "EventID".
            If UserGetLabelDsc("DiscountCodeID_EventID", result) = False Then result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If DiscountCodeID_EventID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This uses the same "Archive" language key as Debtor_Archive_Label. No visibility property is
    ''' defined for this field in this class.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim result As String = ""
            ' A user label set for "DiscountCodeID_Archive" changes only this label, while a
            ' translation of "Archive" changes Debtor_Archive_Label too.
            If UserGetLabelDsc("DiscountCodeID_Archive", result) = False Then result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return result
        End Get
    End Property

#End Region

End Class
