' Exposes a group member's audition-applicant columns as read-only, bindable view-model
' properties, grouped per column as a value, an optional _Formatted text, a _Label and a _Visible
' flag. Each value is read from InviteAuditionApplicant_AuditionApplicantLK through a
' null-conditional access, except while Bootstrapper.IsDesignMode is set, when a fixed value is
' returned and that lookup is never touched. Labels and formatted texts first ask UserGetLabelDsc
' or UserGetFormattedValue, and fall back to the language table or a built-in format only when
' those return False. Visibility first asks UserCodeCheckVisibility and, when that leaves the
' choice open, hides empty values only in the ReadOnly view mode.
Imports Tortenix.Xperios.Core
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    '******/*/**/ tblMember/Activity fields in tblAuditionApplicant
    '//InviteAuditionApplicant_Fee@ 
    Public ReadOnly Property InviteAuditionApplicant_Fee_Visible As Boolean
        Get
            ' Visibility is decided in three steps: an explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, Notspecified falls through to the view-mode
            ' rule, and any other enum value hides the field. The key passed is the property name
            ' without its _Visible suffix.
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' In ReadOnly mode a zero fee hides the field, so a read-only screen shows
                        ' no empty amount. In any other view mode the Notspecified branch returns
                        ' True whatever the fee is. For example, ReadOnly with a fee of 0 gives
                        ' False, and ReadOnly with 12.50 gives True.
                        If InviteAuditionApplicant_Fee = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '//InviteAuditionApplicant_DiscountCodeID@ 
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID As Guid?
        Get
            ' While Bootstrapper.IsDesignMode is True, the getter returns a fixed Guid and never
            ' reads the applicant lookup, so it yields a value even when no lookup object exists.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. operator makes the result Nothing when
            ' InviteAuditionApplicant_AuditionApplicantLK is Nothing, and also when the lookup's
            ' DiscountCodeID has no value. Callers cannot tell these two cases apart.
            Return InviteAuditionApplicant_AuditionApplicantLK?.DiscountCodeID
        End Get
    End Property
    '/ Fixed Caption/Label: DiscountCodeID
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID_Label As String
        Get
            ' s starts as "" and the result is whatever s holds after UserGetLabelDsc. Only when
            ' that call returns False is s replaced by the language string for the
            ' "DiscountCodeID" key, with "Discount Code ID" passed as the default text.
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_DiscountCodeID", s) Then
                s = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' This follows the same three-step rule as the fee, but emptiness means Nothing rather than
    ''' zero, because the value is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' Is Nothing is True both for a missing lookup and for a lookup with no
                        ' discount code, so either hides the field in ReadOnly mode. Any Guid
                        ' value, whatever its content, counts as present.
                        If Me.InviteAuditionApplicant_DiscountCodeID Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_DiscountCodeAmt@ 
    <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt As Decimal
        Get
            ' Design mode returns 1, a non-zero amount, so in ReadOnly mode the zero test in the
            ' _Visible property below evaluates to True for it.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The amount comes from the same InviteAuditionApplicant_AuditionApplicantLK object as
            ' DiscountCodeID above, read through ?. before it is returned as Decimal.
            Return InviteAuditionApplicant_AuditionApplicantLK?.DiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt_Formatted As String
        Get
            Dim s As String = ""
            ' When UserGetFormattedValue returns True, its text in s is kept as is. Otherwise the
            ' amount is formatted with the standard "c" currency specifier under the thread's
            ' current culture. For example, 12.5 becomes "£12.50" under en-GB or "$12.50" under
            ' en-US, with that culture's symbol, separators and number of decimals.
            If Not UserGetFormattedValue("InviteAuditionApplicant_DiscountCodeAmt", s) Then
                s = $"{InviteAuditionApplicant_DiscountCodeAmt:c}"
            End If
            Return s
        End Get
    End Property
    '/ Fixed Caption/Label: DiscountCodeAmt
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_DiscountCodeAmt", s) Then
                ' This is the fallback label when UserGetLabelDsc returns False, with "Discount
                ' Code Amt" as the default text for the "DiscountCodeAmt" key.
                s = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A Decimal zero hides the amount only in ReadOnly mode. In other modes a
                        ' zero discount still shows, as a formatted currency zero.
                        If InviteAuditionApplicant_DiscountCodeAmt = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_Bursary1@ 
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1 As Guid?
        Get
            ' Design mode returns a fixed Guid without reading the lookup, which keeps this getter
            ' usable when InviteAuditionApplicant_AuditionApplicantLK was never set.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The result is Nothing when either the lookup object or its Bursary1 value is
            ' missing.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary1
        End Get
    End Property
    '/ Fixed Caption/Label: Bursary1
    Public ReadOnly Property InviteAuditionApplicant_Bursary1_Label As String
        Get
            Dim s As String = ""
            ' The text from UserGetLabelDsc takes priority. The language lookup for "Bursary1",
            ' defaulting to "Bursary 1", is used only when that call returns False.
            If Not UserGetLabelDsc("InviteAuditionApplicant_Bursary1", s) Then
                s = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_Bursary1_Visible As Boolean
        Get
            ' An explicit Hide or Show from UserCodeCheckVisibility for
            ' "InviteAuditionApplicant_Bursary1" overrides the value-based rule, and an unknown
            ' enum value hides the field.
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' In ReadOnly mode the field is hidden when no first bursary is recorded.
                        ' Editable modes always show it under Notspecified.
                        If Me.InviteAuditionApplicant_Bursary1 Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_Bursary2@ 
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2 As Guid?
        Get
            ' As with Bursary1, design mode short-circuits to a fixed Guid before the lookup is
            ' read.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This is read through ?. like Bursary1, so a missing lookup object gives Nothing
            ' rather than an exception.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary2
        End Get
    End Property
    '/ Fixed Caption/Label: Bursary2
    Public ReadOnly Property InviteAuditionApplicant_Bursary2_Label As String
        Get
            Dim s As String = ""
            ' The fallback text uses the "Bursary2" key with "Bursary 2" as its default.
            If Not UserGetLabelDsc("InviteAuditionApplicant_Bursary2", s) Then
                s = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A Nothing second bursary hides the field only when ViewMode is ReadOnly.
                        ' Bursary1 and Bursary2 are judged independently, so one can show while
                        ' the other is hidden.
                        If Me.InviteAuditionApplicant_Bursary2 Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_Bursary1Amt@ 
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1 so that the amount is non-zero and its ReadOnly visibility
            ' test passes.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The first bursary amount is taken from the same lookup object as the Bursary1 Guid.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim s As String = ""
            ' This uses the same override-then-currency order as the discount amount. With a True
            ' from UserGetFormattedValue the culture format is skipped entirely, whatever s holds.
            If Not UserGetFormattedValue("InviteAuditionApplicant_Bursary1Amt", s) Then
                s = $"{InviteAuditionApplicant_Bursary1Amt:c}"
            End If
            Return s
        End Get
    End Property
    '/ Fixed Caption/Label: Bursary1Amt
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Label As String
        Get
            Dim s As String = ""
            ' The fallback label is "Bursary 1 Amt" under the "Bursary1Amt" key.
            If Not UserGetLabelDsc("InviteAuditionApplicant_Bursary1Amt", s) Then
                s = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A zero first bursary amount hides the field in ReadOnly mode, even if
                        ' Bursary1 itself is set. The two properties are tested separately.
                        If InviteAuditionApplicant_Bursary1Amt = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_Bursary2Amt@ 
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt As Decimal
        Get
            ' Design mode gives the non-zero value 1, so this amount shows in ReadOnly previews.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' This is read from the lookup through ?., like every other value in this class.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim s As String = ""
            ' If the override does not supply text, the amount is formatted as currency with "c".
            ' For example, 0 becomes "£0.00" under en-GB.
            If Not UserGetFormattedValue("InviteAuditionApplicant_Bursary2Amt", s) Then
                s = $"{InviteAuditionApplicant_Bursary2Amt:c}"
            End If
            Return s
        End Get
    End Property
    '/ Fixed Caption/Label: Bursary2Amt
    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Label As String
        Get
            Dim s As String = ""
            ' The "Bursary2Amt" key falls back to "Bursary 2 Amt".
            If Not UserGetLabelDsc("InviteAuditionApplicant_Bursary2Amt", s) Then
                s = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A second bursary amount of 0 is hidden in ReadOnly mode and shown in any
                        ' other mode.
                        If InviteAuditionApplicant_Bursary2Amt = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_VATCode@ type changed to Guid? from Guid
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property InviteAuditionApplicant_VATCode As Guid?
        Get
            ' Design mode returns a fixed Guid, so a nullable Guid here is never Nothing in that
            ' mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The result is Nothing when the lookup is missing or carries no VATCode, which hides
            ' the field in ReadOnly mode.
            Return InviteAuditionApplicant_AuditionApplicantLK?.VATCode
        End Get
    End Property

    '/ Fixed Caption/Label: VATCode
    Public ReadOnly Property InviteAuditionApplicant_VATCode_Label As String
        Get
            Dim s As String = ""
            ' Both the key and the default text here are "VATCode", so an untranslated label shows
            ' the raw key.
            If Not UserGetLabelDsc("InviteAuditionApplicant_VATCode", s) Then
                s = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' Only a Nothing VAT code counts as empty. Any stored Guid keeps the field
                        ' visible in ReadOnly mode.
                        If Me.InviteAuditionApplicant_VATCode Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_VATRate@ 
    <VSEditor("tblAuditionApplicant", "VATRate")>
    Public ReadOnly Property InviteAuditionApplicant_VATRate As Single
        Get
            ' Design mode returns 1 as the Single rate, which is non-zero and so visible in
            ' ReadOnly mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The rate is a Single, unlike the Decimal money columns beside it, so it has binary
            ' floating-point precision.
            Return InviteAuditionApplicant_AuditionApplicantLK?.VATRate
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_VATRate_Formatted As String
        Get
            Dim s As String = ""
            ' With no format specifier, the fallback is the Single's default text under the
            ' current culture, without any percent sign or currency. For example, 20 becomes "20",
            ' and 17.5 becomes "17.5", or "17,5" under a comma-decimal culture.
            If Not UserGetFormattedValue("InviteAuditionApplicant_VATRate", s) Then
                s = $"{InviteAuditionApplicant_VATRate}"
            End If
            Return s
        End Get
    End Property
    '/ Fixed Caption/Label: VATRate
    Public ReadOnly Property InviteAuditionApplicant_VATRate_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_VATRate", s) Then
                ' The key and the default text are both "VATRate".
                s = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' The Single is compared with 0 exactly, so only a rate of exactly zero
                        ' hides the field in ReadOnly mode.
                        If InviteAuditionApplicant_VATRate = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_GoodsValue@ 
    <VSEditor("tblAuditionApplicant", "GoodsValue")>
    Public ReadOnly Property InviteAuditionApplicant_GoodsValue As Decimal
        Get
            ' Design mode gives 1, a non-zero goods value, which is visible in ReadOnly mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The goods value is read from the same lookup object as VATRate and VATValue, though
            ' this class only reads these values and does not combine them.
            Return InviteAuditionApplicant_AuditionApplicantLK?.GoodsValue
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_GoodsValue_Formatted As String
        Get
            Dim s As String = ""
            ' The override comes first, then "c" currency formatting under the current culture.
            If Not UserGetFormattedValue("InviteAuditionApplicant_GoodsValue", s) Then
                s = $"{InviteAuditionApplicant_GoodsValue:c}"
            End If
            Return s
        End Get
    End Property
    '/ Fixed Caption/Label: GoodsValue
    Public ReadOnly Property InviteAuditionApplicant_GoodsValue_Label As String
        Get
            Dim s As String = ""
            ' The "GoodsValue" key defaults to "Goods Value".
            If Not UserGetLabelDsc("InviteAuditionApplicant_GoodsValue", s) Then
                s = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A zero goods value is hidden in ReadOnly mode only.
                        If InviteAuditionApplicant_GoodsValue = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_VATValue@ 
    <VSEditor("tblAuditionApplicant", "VATValue")>
    Public ReadOnly Property InviteAuditionApplicant_VATValue As Decimal
        Get
            ' Design mode returns 1, so the VAT amount is non-zero and visible.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' This is read independently of VATRate and GoodsValue. It is taken as stored in the
            ' lookup, not recomputed.
            Return InviteAuditionApplicant_AuditionApplicantLK?.VATValue
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_VATValue_Formatted As String
        Get
            Dim s As String = ""
            ' This falls back to currency formatting, like the other money columns. For example,
            ' 2.5 becomes "£2.50" under en-GB.
            If Not UserGetFormattedValue("InviteAuditionApplicant_VATValue", s) Then
                s = $"{InviteAuditionApplicant_VATValue:c}"
            End If
            Return s
        End Get
    End Property
    '/ Fixed Caption/Label: VATValue
    Public ReadOnly Property InviteAuditionApplicant_VATValue_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_VATValue", s) Then
                ' The key and the default text are both "VATValue".
                s = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' In ReadOnly mode a VAT amount of exactly 0 hides the field.
                        If InviteAuditionApplicant_VATValue = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_InterestSource@ 
    <VSEditor("tblAuditionApplicant", "InterestSource")>
    Public ReadOnly Property InviteAuditionApplicant_InterestSource As Guid?
        Get
            ' Design mode returns a fixed Guid instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The result is Nothing when the lookup or its InterestSource is missing.
            Return InviteAuditionApplicant_AuditionApplicantLK?.InterestSource
        End Get
    End Property
    '/ Fixed Caption/Label: InterestSource
    Public ReadOnly Property InviteAuditionApplicant_InterestSource_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_InterestSource", s) Then
                ' The "InterestSource" key defaults to "Interest Source".
                s = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A Nothing interest source hides the field only in ReadOnly mode.
                        If Me.InviteAuditionApplicant_InterestSource Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_AdditionalInformationForm@ 
    <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm As Guid?
        Get
            ' Design mode returns a fixed Guid, skipping the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The form reference is a nullable Guid, read through ?. from the applicant lookup.
            Return InviteAuditionApplicant_AuditionApplicantLK?.AdditionalInformationForm
        End Get
    End Property
    '/ Fixed Caption/Label: AdditionalInformationForm
    Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_AdditionalInformationForm", s) Then
                ' The "AdditionalInformationForm" key defaults to "Additional Information Form".
                s = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' In ReadOnly mode the field is shown only when a form Guid is present.
                        If Me.InviteAuditionApplicant_AdditionalInformationForm Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_LeaveRequestDate@ 
    <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate As Date?
        Get
            ' Design mode returns a fixed date, so the formatted text and the visibility test both
            ' have a value to work on.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The nullable Date is Nothing when the lookup or its LeaveRequestDate is missing.
            Return InviteAuditionApplicant_AuditionApplicantLK?.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim s As String = ""
            ' The override from UserGetFormattedValue wins. Otherwise s stays "" unless a date
            ' exists.
            If Not UserGetFormattedValue("InviteAuditionApplicant_LeaveRequestDate", s) Then
                If InviteAuditionApplicant_LeaveRequestDate IsNot Nothing Then
                    ' The pattern is a two-digit day, the abbreviated month name and a two-digit
                    ' year, all under CurrentUICulture. The currency texts above use
                    ' interpolation, which formats with CurrentCulture, so a UI culture that
                    ' differs from the formatting culture gives month names in the UI language
                    ' while amounts follow the other culture.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionApplicant_LeaveRequestDate)
                End If
            End If
            Return s
        End Get
    End Property
    '/ Fixed Caption/Label: LeaveRequestDate
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveRequestDate", s) Then
                ' The "LeaveRequestDate" key defaults to "Leave Request Date".
                s = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A missing date hides the field in ReadOnly mode. In other modes it shows
                        ' even when blank, matching the "" that the _Formatted property gives for
                        ' it.
                        If Me.InviteAuditionApplicant_LeaveRequestDate Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_LeaveRequestInfo@ 
    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo As String
        Get
            ' Design mode returns fixed sample text. Its non-empty value makes the ReadOnly check
            ' below pass.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If
            ' Nothing comes back when the lookup is missing. The VSEditor attribute pairs this
            ' column with a maximum length of 255.
            Return InviteAuditionApplicant_AuditionApplicantLK?.LeaveRequestInfo
        End Get
    End Property
    '/ Fixed Caption/Label: LeaveRequestInfo
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim s As String = ""
            ' The "LeaveRequestInfo" key defaults to "Leave Request Info".
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveRequestInfo", s) Then
                s = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' In Visual Basic, comparing a Nothing string with "" using = gives True.
                        ' A missing lookup, a Nothing value and blank text therefore all hide the
                        ' field in ReadOnly mode, while text made only of spaces still shows.
                        If Me.InviteAuditionApplicant_LeaveRequestInfo = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_LeaveReason@ 
    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReason As Guid?
        Get
            ' Design mode returns a fixed Guid without reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The leave reason is a nullable Guid, separate from the free-text LeaveReasonInfo
            ' below. Each has its own visibility test.
            Return InviteAuditionApplicant_AuditionApplicantLK?.LeaveReason
        End Get
    End Property
    '/ Fixed Caption/Label: LeaveReason
    Public ReadOnly Property InviteAuditionApplicant_LeaveReason_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveReason", s) Then
                ' The "LeaveReason" key defaults to "Leave Reason".
                s = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' A Nothing leave reason hides the field in ReadOnly mode, whatever
                        ' LeaveReasonInfo holds.
                        If Me.InviteAuditionApplicant_LeaveReason Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//InviteAuditionApplicant_LeaveReasonInfo@ 
    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns fixed sample text, which is non-empty, so the field is
                ' visible in ReadOnly mode.
                Return "(LeaveReasonInfo Value)"
            End If
            ' The result is Nothing when the lookup is missing, and this column also carries a
            ' maximum length of 255 in its VSEditor attribute.
            Return InviteAuditionApplicant_AuditionApplicantLK?.LeaveReasonInfo
        End Get
    End Property
    '/ Fixed Caption/Label: LeaveReasonInfo
    Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveReasonInfo", s) Then
                ' The "LeaveReasonInfo" key defaults to "Leave Reason Info".
                s = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModeEnum.ReadOnly Then
                        ' As with LeaveRequestInfo, the = "" test treats Nothing and empty text
                        ' alike and hides both in ReadOnly mode. Non-ReadOnly modes show the field
                        ' regardless.
                        If Me.InviteAuditionApplicant_LeaveReasonInfo = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
