' Exposes the columns of the applicant record behind a study member's screen as read-only bindable
' properties, each column getting a raw value property and, depending on its type, companion
' Formatted, Label and Visible properties. Raw values are read from the
' AuditionApplicant_AuditionApplicantLK object, or are fixed samples while the designer runs, and
' when that object reports IsNull each getter returns Nothing converted to its own type.
' Formatted, Label and Visible properties first ask hooks on the base class and use a built-in
' format, a language-table string or a mode-based rule only when the hook declines. Field Visible
' properties read their own raw property, so in Add mode they follow whatever the record currently
' holds.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberViewModel
  Inherits PupilActivityViewModel
  Implements ITaskPanelViewModel

#Region "AuditionApplicant Properties"

  ''' <summary>
  ''' Status flags have no backing column, so the only way to hide one is an explicit Hide from the
  ''' visibility hook; Show and Notspecified both give True.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Status_Invited_Visible As Boolean
    Get
      ' The key is the property name without its _Visible suffix, the same key convention every
      ' Visible property in this region uses when it consults the hook.
      Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Invited")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' A property Get that reaches End Property without a Return gives Boolean's default, so an
        ' enum value outside these three cases would leave the flag hidden.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same Hide-only rule as the invited flag, keyed on the modification-requested status.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Status_ModificationRequested_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Status_ModificationRequested")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same Hide-only rule, keyed on the cancellation-requested status.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Status_RequestedCancellation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Status_RequestedCancellation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same Hide-only rule, keyed on the transfer status.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Status_TransferStudy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferStudy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute carries the table and column names for whatever editor reads it; the getter
  ''' below does not use it and reads the lookup object directly.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ApplicationDateTime")> _
  Public ReadOnly Property AuditionApplicant_ApplicationDateTime As Date
    Get
      ' In the designer the lookup object is not touched at all and a fixed sample value is
      ' returned instead, so bound controls have a value to render.
      If Bootstrapper.IsDesignMode Then
        ' The string literal becomes a Date through Visual Basic's implicit conversion when it is
        ' returned.
        Return "01-Jan-2000"
      Else
        ' The With block evaluates the lookup property once and uses that single reference for
        ' both the IsNull test and the field read.
        With Me.AuditionApplicant_AuditionApplicantLK
          ' IsNull marks that there is no applicant record; every raw property in this region
          ' tests it before reading a field.
          If .IsNull Then
            ' Nothing converted to Date is the default date, midnight on the first day of year
            ' one, which the Visible rule below compares against to decide whether a date is set.
            Return Nothing
          Else
            Return .ApplicationDateTime
          End If
        End With
      End If
    End Get
  End Property

  ''' <summary>
  ''' The user formatter gets the first say; only when it returns False is the date formatted here.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted As String
    Get
      ' Pre-set to an empty string; whatever the hook leaves in it is returned when the hook
      ' reports True.
      Dim ASTResult As String = ""
      If UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", ASTResult) = False Then
        ' Uses the application's UI culture with a two-digit day, abbreviated month name and
        ' two-digit year, so month names follow the UI language; with no record the default date
        ' is formatted in the same pattern.
        Return String.Format(XperiosLanguage.UICulture, "{0:dd-MMM-yy}", AuditionApplicant_ApplicationDateTime)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  ''' <summary>
  ''' The label comes from the hook when it supplies one, otherwise from the language table keyed by
  ''' the column name, with the spaced English text passed as the second argument.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  ''' <summary>
  ''' Real columns get a third path: when the hook gives no opinion, the field is hidden only while
  ''' adding a record and while its value is still unset.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Outside Add mode the field is shown even when its value is empty.
          If Me.ViewMode = CurrentMode.Add Then
            ' Compares with the default date; with no applicant record the getter returns that
            ' default, so the field is hidden in Add mode, and once a real application time is
            ' loaded it becomes visible.
            If Me.AuditionApplicant_ApplicationDateTime = CDate(Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute also carries a MaxLength of 20 for the editor; the getter itself neither trims
  ''' nor checks the length.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)> _
  Public ReadOnly Property AuditionApplicant_ApplicationRef As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' The designer gets a placeholder naming the column rather than a real reference.
        Return "(ApplicationRef Value)"
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            ' With no record the result is Nothing, not an empty string.
            Return Nothing
          Else
            Return .ApplicationRef
          End If
        End With
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same hook-then-language-table pattern as the other labels, keyed on ApplicationRef.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_ApplicationRef_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_ApplicationRef", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' Visual Basic's = on strings treats Nothing as equal to "", so both a missing record
            ' and a blank reference hide the field in Add mode, while a reference such as "A12"
            ' shows it.
            If Me.AuditionApplicant_ApplicationRef = ("") Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returned as a plain Decimal, so a caller sees no difference between a missing record and a fee
  ''' that really is zero.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Fee")> _
  Public ReadOnly Property AuditionApplicant_Fee As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            ' Nothing becomes 0 when returned as Decimal.
            Return Nothing
          Else
            Return .Fee
          End If
        End With
      End If
    End Get
  End Property

  ''' <summary>
  ''' Currency formatting without a culture argument uses the thread's current culture, unlike the
  ''' application date, which uses the UI culture; for example 12.5 renders as £12.50 under en-GB.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Fee_Formatted As String
    Get
      Dim ASTResult As String = ""
      If UserGetFormattedValue("AuditionApplicant_Fee", ASTResult) = False Then
        Return String.Format("{0:c}", AuditionApplicant_Fee)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  ''' <summary>
  ''' Label keyed on the Fee column, falling back to the language table when the hook declines.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Fee_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_Fee", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("Fee", "Fee")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  ''' <summary>
  ''' For amounts the unset test is equality with zero, so in Add mode a fee of 0 hides the field
  ''' and 25 shows it.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Fee_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Fee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' Because the getter maps a missing record to 0, this test gives the same answer for
            ' no applicant and for a zero fee: both hide the field in Add mode.
            If Me.AuditionApplicant_Fee = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid, so the raw property can report an absent reference instead of a default
  ''' value.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "DiscountCodeID")> _
  Public ReadOnly Property AuditionApplicant_DiscountCodeID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-time sample is a parsed Guid, so the nullable result has a value.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            ' Returned as a Guid? with no value, which the HasValue test in the matching Visible
            ' property turns into a hidden field in Add mode.
            Return Nothing
          Else
            Return .DiscountCodeID
          End If
        End With
      End If
    End Get
  End Property

  ''' <summary>
  ''' Label keyed on DiscountCodeID with the same fallback as the other labels.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_DiscountCodeID", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' For Guid references the Add-mode test is HasValue: any present Guid shows the field
            ' and an absent one hides it.
            If Not Me.AuditionApplicant_DiscountCodeID.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The discount amount follows the Decimal pattern: 0 both for a missing record and for no
  ''' discount.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")> _
  Public ReadOnly Property AuditionApplicant_DiscountCodeAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .DiscountCodeAmt
          End If
        End With
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same current-culture currency formatting as the fee.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Formatted As String
    Get
      Dim ASTResult As String = ""
      If UserGetFormattedValue("AuditionApplicant_DiscountCodeAmt", ASTResult) = False Then
        Return String.Format("{0:c}", AuditionApplicant_DiscountCodeAmt)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_DiscountCodeAmt", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' A discount of 0 hides the field in Add mode; 5.00 shows it.
            If Me.AuditionApplicant_DiscountCodeAmt = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The first of two parallel bursary references, each paired with its own amount column further
  ''' down.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Bursary1")> _
  Public ReadOnly Property AuditionApplicant_Bursary1 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            ' Read from the same lookup reference as every other field, so all the values shown
            ' come from one applicant record.
            Return .Bursary1
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary1_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_Bursary1", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' The same HasValue rule as the discount code: the field stays hidden in Add mode
            ' until a bursary is chosen.
            If Not Me.AuditionApplicant_Bursary1.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The second bursary reference, handled exactly like the first.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Bursary2")> _
  Public ReadOnly Property AuditionApplicant_Bursary2 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .Bursary2
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary2_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_Bursary2", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' HasValue decides visibility in Add mode, independently of whether Bursary1 is set.
            If Not Me.AuditionApplicant_Bursary2.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The amount that goes with Bursary1; it is not linked to the reference, so an amount can be
  ''' non-zero while Bursary1 has no value.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Bursary1Amt")> _
  Public ReadOnly Property AuditionApplicant_Bursary1Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .Bursary1Amt
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted As String
    Get
      Dim ASTResult As String = ""
      ' Hook first, then currency formatting in the current culture.
      If UserGetFormattedValue("AuditionApplicant_Bursary1Amt", ASTResult) = False Then
        Return String.Format("{0:c}", AuditionApplicant_Bursary1Amt)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_Bursary1Amt", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' A zero amount hides the field in Add mode.
            If Me.AuditionApplicant_Bursary1Amt = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The amount paired with Bursary2, following the same Decimal rules as the first bursary amount.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Bursary2Amt")> _
  Public ReadOnly Property AuditionApplicant_Bursary2Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .Bursary2Amt
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted As String
    Get
      Dim ASTResult As String = ""
      If UserGetFormattedValue("AuditionApplicant_Bursary2Amt", ASTResult) = False Then
        Return String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_Bursary2Amt", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' Visibility depends on this amount alone, not on whether Bursary2 has a value.
            If Me.AuditionApplicant_Bursary2Amt = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid reference for the tax code, following the same rules as the other Guid
  ''' references.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATCode")> _
  Public ReadOnly Property AuditionApplicant_VATCode As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .VATCode
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATCode_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_VATCode", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' No tax code hides the field in Add mode; any code shows it.
            If Not Me.AuditionApplicant_VATCode.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The rate is a Single, not a Decimal, and it is kept separately from the tax code it sits
  ''' beside.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATRate")> _
  Public ReadOnly Property AuditionApplicant_VATRate As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            ' Nothing becomes 0 as a Single.
            Return Nothing
          Else
            Return .VATRate
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATRate_Formatted As String
    Get
      Dim ASTResult As String = ""
      If UserGetFormattedValue("AuditionApplicant_VATRate", ASTResult) = False Then
        ' Unlike the money columns, the rate uses a bare {0} with no currency symbol, so 0.2
        ' renders as "0.2" under a culture whose decimal separator is a dot.
        Return String.Format("{0}", AuditionApplicant_VATRate)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATRate_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_VATRate", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' The Single is compared with zero after widening, so only a rate of exactly 0 hides
            ' the field in Add mode.
            If Me.AuditionApplicant_VATRate = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The goods value is a Decimal amount read from the record and returned as is, with no tax or
  ''' discount arithmetic applied here.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "GoodsValue")> _
  Public ReadOnly Property AuditionApplicant_GoodsValue As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .GoodsValue
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_GoodsValue_Formatted As String
    Get
      Dim ASTResult As String = ""
      If UserGetFormattedValue("AuditionApplicant_GoodsValue", ASTResult) = False Then
        ' Currency formatting in the current culture, matching the other amounts.
        Return String.Format("{0:c}", AuditionApplicant_GoodsValue)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_GoodsValue_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_GoodsValue", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' A goods value of 0 hides the field in Add mode.
            If Me.AuditionApplicant_GoodsValue = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The tax amount is read from the record as stored, not computed from the goods value and the
  ''' rate.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATValue")> _
  Public ReadOnly Property AuditionApplicant_VATValue As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .VATValue
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATValue_Formatted As String
    Get
      Dim ASTResult As String = ""
      If UserGetFormattedValue("AuditionApplicant_VATValue", ASTResult) = False Then
        ' Hook first, then current-culture currency formatting.
        Return String.Format("{0:c}", AuditionApplicant_VATValue)
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATValue_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_VATValue", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' A tax amount of 0 hides the field in Add mode.
            If Me.AuditionApplicant_VATValue = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Another nullable Guid reference on the applicant record.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "InterestSource")> _
  Public ReadOnly Property AuditionApplicant_InterestSource As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .InterestSource
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_InterestSource_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_InterestSource", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_InterestSource_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_InterestSource")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' An unset interest source hides the field in Add mode.
            If Not Me.AuditionApplicant_InterestSource.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid reference to an additional information form.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")> _
  Public ReadOnly Property AuditionApplicant_AdditionalInformationForm As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            Return Nothing
          Else
            Return .AdditionalInformationForm
          End If
        End With
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label As String
    Get
      Dim ASTResult As String = ""
      If UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", ASTResult) = False Then
        Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      Else
        Return ASTResult
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = CurrentMode.Add Then
            ' When no form is linked, the field is hidden in Add mode.
            If Not Me.AuditionApplicant_AdditionalInformationForm.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike the application date, this date is nullable, so a missing record gives a Date? with no
  ''' value instead of the default date.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveRequestDate")> _
  Public ReadOnly Property AuditionApplicant_LeaveRequestDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The literal converts to Date and is then wrapped in Date?, so design mode always yields
        ' a value.
        Return "01-Jan-2000"
      Else
        With Me.AuditionApplicant_AuditionApplicantLK
          If .IsNull Then
            ' With no record the result is a Date? with no value.
            Return Nothing
          Else
            Return .LeaveRequestDate
          End If
        End With
      End If
    End Get
  End Property

#End Region


End Class
