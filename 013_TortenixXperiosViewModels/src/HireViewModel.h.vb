' Exposes the fields of the hire record reached through ProgressedFrom_HireLK as read-only,
' bindable properties. Each field has a value property plus _Label and _Visible companions, and
' amounts and the status code also have a _Formatted one. A value property returns a fixed
' placeholder when IsDesignMode() is True; otherwise it returns the field from the lookup, or
' Nothing when there is no lookup. The companions read the value property and first ask the
' base-class hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility by the
' ProgressedFrom_-prefixed field name, falling back to built-in defaults only when a hook
' declines. Nothing is cached, so every read re-evaluates the lookup.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
  Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel
  ''' <summary>
  ''' The attribute ties the property to the Bursary1 column of tblHire. The same pattern repeats
  ''' for every value property below, and MaxLength appears only on the string columns.
  ''' </summary>
  <VSEditor("tblHire", "Bursary1")>
  Public ReadOnly Property ProgressedFrom_Bursary1 As System.Nullable(Of System.Guid)
    Get
      ' In design mode the lookup is not read at all. A GUID parsed from Zero_Guid is returned so
      ' that bound controls, and the Design-mode test in Bursary1_Visible, see a value.
      If IsDesignMode() = True Then
        Return System.Guid.Parse(Zero_Guid)
      Else
        ' With no hire record, Nothing leaves the Nullable(Of Guid) without a value, which the
        ' _Visible property treats as empty. ProgressedFrom_HireLK is read twice, once for this
        ' test and once for the field.
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Bursary1
      End If
    End Get
  End Property
  ''' <summary>
  ''' Text shown beside the Bursary1 field. The caption override comes from the hook and the
  ''' translation from the language table.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Bursary1_Label As System.String
    Get
      ' strValue starts empty, so a hook that returns True without supplying text yields an empty
      ' label rather than Nothing.
      Dim strValue As System.String = ""
      ' The hook is asked by the prefixed name. Only when it returns False is the language table
      ' consulted, keyed by the bare column name with "Bursary 1" as fallback text, so this label
      ' shares its translation with any other use of that key.
      If Me.UserGetLabelDsc("ProgressedFrom_Bursary1", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      End If
      Return strValue
    End Get
  End Property
  ''' <summary>
  ''' Decides whether the Bursary1 field is shown. An explicit Hide or Show from the hook always
  ''' wins over any data-based rule.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Bursary1_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      ' Three-way rule: Hide and Show from UserCodeCheckVisibility are final, Notspecified falls
      ' back to the view mode, and any other enum value hides the field.
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only in Design view mode does visibility depend on the data: the field shows only when
          ' Bursary1 has a value, so a hire without one, or no hire at all, hides it. If
          ' IsDesignMode() is also True here, the parsed placeholder always passes this test.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            bShowField = (Me.ProgressedFrom_Bursary1 IsNot Nothing)
          Else
            ' Outside Design view mode, Notspecified means shown even when the value is empty.
            bShowField = True
          End If
        ' The Boolean already defaults to False, so an unlisted enum value would hide the field
        ' even without this line.
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Second bursary reference. It is read the same way as Bursary1 but from the Bursary2 field of
  ''' the lookup.
  ''' </summary>
  <VSEditor("tblHire", "Bursary2")>
  Public ReadOnly Property ProgressedFrom_Bursary2 As System.Nullable(Of System.Guid)
    Get
      If IsDesignMode() = True Then
        Return System.Guid.Parse(Zero_Guid)
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Bursary2
      End If
    End Get
  End Property
  ''' <summary>
  ''' Fallback caption is "Bursary 2" under language key "Bursary2". The hook still takes precedence
  ''' via the prefixed name.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Bursary2_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_Bursary2", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      End If
      Return strValue
    End Get
  End Property
  ''' <summary>
  ''' Same Hide/Show/Notspecified rule as Bursary1, keyed "ProgressedFrom_Bursary2" for the hook.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Bursary2_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            bShowField = (Me.ProgressedFrom_Bursary2 IsNot Nothing)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Amount columns are plain Decimal, not nullable, so an absent value cannot be told apart from
  ''' zero.
  ''' </summary>
  <VSEditor("tblHire", "Bursary1Amt")>
  Public ReadOnly Property ProgressedFrom_Bursary1Amt As System.Decimal
    Get
      ' The placeholder 1 is non-zero, so the Design-mode visibility test passes and the currency
      ' formatter has something to render.
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          ' Decimal cannot hold Nothing, so VB converts this to 0D. A missing hire record
          ' therefore reads exactly like a stored amount of zero.
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Bursary1Amt
      End If
    End Get
  End Property
  ''' <summary>
  ''' Display text for the amount. The hook may supply it, otherwise the built-in currency format is
  ''' used.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
    Get
      Dim strValue As System.String = ""
      ' Without a hook override, "{0:c}" formats the amount as currency in the current thread
      ' culture. For example, 1234.5 under en-GB gives "£1,234.50", and a missing lookup (read as
      ' 0) gives "£0.00".
      If Me.UserGetFormattedValue("ProgressedFrom_Bursary1Amt", strValue) = False Then
        strValue = String.Format("{0:c}", Me.ProgressedFrom_Bursary1Amt)
      End If
      Return strValue
    End Get
  End Property
  ''' <summary>
  ''' Label key "Bursary1Amt" with fallback "Bursary 1 Amt"; the hook is asked first by the prefixed
  ''' name.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_Bursary1Amt", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' For amounts, having a value means non-zero. In Design view mode an amount of exactly
            ' 0, whether stored or caused by a missing lookup, hides the field, while a negative
            ' amount still shows.
            bShowField = (Me.ProgressedFrom_Bursary1Amt <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Second bursary amount, read from Bursary2Amt with the same zero-for-missing behaviour as
  ''' Bursary1Amt.
  ''' </summary>
  <VSEditor("tblHire", "Bursary2Amt")>
  Public ReadOnly Property ProgressedFrom_Bursary2Amt As System.Decimal
    Get
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Bursary2Amt
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_Bursary2Amt", strValue) = False Then
        ' Currency formatting as for Bursary1Amt: 250 under en-US becomes "$250.00".
        strValue = String.Format("{0:c}", Me.ProgressedFrom_Bursary2Amt)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_Bursary2Amt", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Hidden in Design view mode when the amount is 0, including when no hire record is
            ' loaded.
            bShowField = (Me.ProgressedFrom_Bursary2Amt <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Subsidy reference, nullable like the bursary references, so a missing lookup gives no value
  ''' rather than a default GUID.
  ''' </summary>
  <VSEditor("tblHire", "Subsidy")>
  Public ReadOnly Property ProgressedFrom_Subsidy As System.Nullable(Of System.Guid)
    Get
      If IsDesignMode() = True Then
        Return System.Guid.Parse(Zero_Guid)
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Subsidy
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Subsidy_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_Subsidy", strValue) = False Then
        ' Label key and fallback text are both "Subsidy".
        strValue = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Subsidy_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Subsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Nullable IsNot Nothing checks only for a value, so any stored GUID, whatever it is,
            ' shows the field in Design view mode.
            bShowField = (Me.ProgressedFrom_Subsidy IsNot Nothing)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Subsidy amount; no hire record reads as 0D.
  ''' </summary>
  <VSEditor("tblHire", "SubsidyAmt")>
  Public ReadOnly Property ProgressedFrom_SubsidyAmt As System.Decimal
    Get
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.SubsidyAmt
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_SubsidyAmt", strValue) = False Then
        ' Currency format of the subsidy amount, for example 99.999 under en-GB rounds to
        ' "£100.00" with the default two decimals.
        strValue = String.Format("{0:c}", Me.ProgressedFrom_SubsidyAmt)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_SubsidyAmt", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SubsidyAmt_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_SubsidyAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' A subsidy amount of 0 hides the field only in Design view mode.
            bShowField = (Me.ProgressedFrom_SubsidyAmt <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Free-text discount description. MaxLength:=255 on the attribute is the column width.
  ''' </summary>
  <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
  Public ReadOnly Property ProgressedFrom_DiscountDsc As System.String
    Get
      If IsDesignMode() = True Then
        ' The placeholder literal is non-empty, so the Design-mode check in DiscountDsc_Visible
        ' passes while designing.
        Return "(DiscountDsc Value)"
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          ' For a String, this Nothing is a null reference, not an empty string.
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.DiscountDsc
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_DiscountDsc_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_DiscountDsc", strValue) = False Then
        ' Fallback text "Discount" is the same one the Discount amount label uses, but the
        ' language keys differ (DiscountDsc vs Discount), so translations can tell them apart.
        strValue = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_DiscountDsc_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_DiscountDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' VB string comparison treats Nothing as equal to "", so both a null and an empty
            ' description hide the field in Design view mode.
            bShowField = (Me.ProgressedFrom_DiscountDsc <> "")
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Discount amount as Decimal; a missing lookup reads as 0D.
  ''' </summary>
  <VSEditor("tblHire", "Discount")>
  Public ReadOnly Property ProgressedFrom_Discount As System.Decimal
    Get
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Discount
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Discount_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_Discount", strValue) = False Then
        ' Currency format of the discount amount, unless the hook supplies text.
        strValue = String.Format("{0:c}", Me.ProgressedFrom_Discount)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Discount_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_Discount", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Discount_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' A zero discount hides the field only in Design view mode.
            bShowField = (Me.ProgressedFrom_Discount <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Single-character code column, as MaxLength:=1 states.
  ''' </summary>
  <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)>
  Public ReadOnly Property ProgressedFrom_SiblingDiscountType As System.String
    Get
      If IsDesignMode() = True Then
        ' The design-mode placeholder is non-empty text, so the Design-mode visibility test
        ' passes.
        Return "(SiblingDiscountType Value)"
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.SiblingDiscountType
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_SiblingDiscountType", strValue) = False Then
        ' Label key "SiblingDiscountType", fallback "Sibling Discount Type".
        strValue = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Nothing and "" both hide this code in Design view mode, by the same VB comparison
            ' rule as DiscountDsc.
            bShowField = (Me.ProgressedFrom_SiblingDiscountType <> "")
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' This is the only Single among the numeric fields; here Nothing converts to 0.0F.
  ''' </summary>
  <VSEditor("tblHire", "SiblingDiscountValue")>
  Public ReadOnly Property ProgressedFrom_SiblingDiscountValue As System.Single
    Get
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.SiblingDiscountValue
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_SiblingDiscountValue", strValue) = False Then
        ' Plain "{0}" rather than currency, so the Single prints in general format in the current
        ' culture with no symbol or fixed decimals. For example, 12.5 gives "12.5", or "12,5"
        ' where the culture uses a decimal comma.
        strValue = String.Format("{0}", Me.ProgressedFrom_SiblingDiscountValue)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_SiblingDiscountValue", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' The Single is compared with 0, so only an exact zero hides it in Design view mode.
            bShowField = (Me.ProgressedFrom_SiblingDiscountValue <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Sibling discount amount as Decimal, formatted as currency, unlike SiblingDiscountValue.
  ''' </summary>
  <VSEditor("tblHire", "SiblingDiscount")>
  Public ReadOnly Property ProgressedFrom_SiblingDiscount As System.Decimal
    Get
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.SiblingDiscount
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscount_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_SiblingDiscount", strValue) = False Then
        ' For example, 15 under en-US gives "$15.00".
        strValue = String.Format("{0:c}", Me.ProgressedFrom_SiblingDiscount)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscount_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_SiblingDiscount", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_SiblingDiscount_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_SiblingDiscount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' A zero sibling discount hides the field only in Design view mode.
            bShowField = (Me.ProgressedFrom_SiblingDiscount <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Goods value amount; no hire record reads as 0D.
  ''' </summary>
  <VSEditor("tblHire", "GoodsValue")>
  Public ReadOnly Property ProgressedFrom_GoodsValue As System.Decimal
    Get
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.GoodsValue
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_GoodsValue_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_GoodsValue", strValue) = False Then
        ' Currency format of the goods value.
        strValue = String.Format("{0:c}", Me.ProgressedFrom_GoodsValue)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_GoodsValue_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_GoodsValue", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_GoodsValue_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Hidden in Design view mode when the goods value is 0.
            bShowField = (Me.ProgressedFrom_GoodsValue <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' VAT amount; no hire record reads as 0D.
  ''' </summary>
  <VSEditor("tblHire", "VATValue")>
  Public ReadOnly Property ProgressedFrom_VATValue As System.Decimal
    Get
      If IsDesignMode() = True Then
        Return 1
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.VATValue
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_VATValue_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_VATValue", strValue) = False Then
        ' Currency format of the VAT amount.
        strValue = String.Format("{0:c}", Me.ProgressedFrom_VATValue)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_VATValue_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_VATValue", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_VATValue_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Hidden in Design view mode when the VAT amount is 0.
            bShowField = (Me.ProgressedFrom_VATValue <> 0)
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Free-text narrative, up to 255 characters per the attribute.
  ''' </summary>
  <VSEditor("tblHire", "Narrative", MaxLength:=255)>
  Public ReadOnly Property ProgressedFrom_Narrative As System.String
    Get
      If IsDesignMode() = True Then
        ' The non-empty placeholder lets the narrative show while designing.
        Return "(Narrative Value)"
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Narrative
      End If
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Narrative_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_Narrative", strValue) = False Then
        strValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Narrative_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Narrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Null and empty narratives both hide the field in Design view mode.
            bShowField = (Me.ProgressedFrom_Narrative <> "")
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' One-character status code, decoded to text by ProgressedFrom_Status_Formatted.
  ''' </summary>
  <VSEditor("tblHire", "Status", MaxLength:=1)>
  Public ReadOnly Property ProgressedFrom_Status As System.String
    Get
      If IsDesignMode() = True Then
        ' Design mode returns "A", so a design preview of Status_Formatted shows "Active".
        Return "A"
      Else
        If IsNothing(Me.ProgressedFrom_HireLK) Then
          Return Nothing
        End If
        Return Me.ProgressedFrom_HireLK.Status
      End If
    End Get
  End Property
  ''' <summary>
  ''' Turns the status code into display text; the hook can override the whole mapping.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Status_Formatted As String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetFormattedValue("ProgressedFrom_Status", strValue) = False Then
        ' Without a hook override, the code is mapped to fixed English text that is not passed
        ' through XperiosLanguage, unlike the labels. This branch gives the same "" that the final
        ' Else gives for any code outside the ten listed.
        If IsNothing(Me.ProgressedFrom_Status) Then
          strValue = ""
        ElseIf Me.ProgressedFrom_Status = "A" Then
          strValue = "Active"
        ElseIf Me.ProgressedFrom_Status = "C" Then
          strValue = "Cancelled Application"
        ElseIf Me.ProgressedFrom_Status = "D" Then
          strValue = "Offer Declined"
        ElseIf Me.ProgressedFrom_Status = "E" Then
          strValue = "Evaluating"
        ElseIf Me.ProgressedFrom_Status = "L" Then
          strValue = "Considering"
        ElseIf Me.ProgressedFrom_Status = "M" Then
          strValue = "Modification Requested"
        ElseIf Me.ProgressedFrom_Status = "O" Then
          strValue = "Offered"
        ElseIf Me.ProgressedFrom_Status = "R" Then
          strValue = "RequestedCancellation"
        ElseIf Me.ProgressedFrom_Status = "V" Then
          strValue = "Validation Required"
        ElseIf Me.ProgressedFrom_Status = "W" Then
          strValue = "Waiting List"
        Else : strValue = ""
        End If
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Status_Label As System.String
    Get
      Dim strValue As System.String = ""
      If Me.UserGetLabelDsc("ProgressedFrom_Status", strValue) = False Then
        ' Label key and fallback text are both "Status".
        strValue = XperiosLanguage.GetLanguageString("Status", "Status")
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ProgressedFrom_Status_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' In Design view mode the status shows only when a code is present.
            bShowField = (Me.ProgressedFrom_Status <> "")
          Else
            bShowField = True
          End If
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' These per-status flags differ from the field flags: Notspecified always shows, with no
  ''' view-mode or value check, so only the hook can hide them. Their hook key carries a status
  ''' name, not a column name.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Status_Active_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Active")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : bShowField = True
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property
  ''' <summary>
  ''' Same rule as the Active flag, keyed "ProgressedFrom_Status_Cancelled". Neither flag looks at
  ''' the current Status value.
  ''' </summary>
  Public ReadOnly Property ProgressedFrom_Status_Cancelled_Visible As System.Boolean
    Get
      Dim bShowField As Boolean
      Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Cancelled")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : bShowField = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : bShowField = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : bShowField = True
        Case Else : bShowField = False
      End Select
      Return bShowField
    End Get
  End Property

End Class
