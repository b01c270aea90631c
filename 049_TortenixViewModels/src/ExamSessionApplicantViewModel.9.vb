' Exposes the linked debtor's direct-debit, gift-aid, contact and address fields as flat read-only
' properties on the applicant view model, so a view can bind to them without reaching into the
' debtor object. Every value property reads through Debtor_DebtorLK on each call, returns an empty
' default when no debtor is linked, and returns a fixed sample value in design mode. Each field
' has companion members. A Label lets a user-code hook override the caption text. A Visible flag
' lets a hook force Hidden or Visible, or defer to a default rule, and amounts and dates also get
' a Formatted string. The Visible defaults call the value property, so what a value getter returns
' when empty decides what Display mode hides.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports Tortenix.Models
Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel

#Region " Constructor "
#End Region ' Constructor

#Region " Tortenix "

#Region " Behaviours "
#End Region 'Behaviours

#Region " Properties "

  ''' <summary>
  ''' Formatted direct-debit amount. The user-code hook keyed "Debtor_DDAmount" gets first say, and
  ''' the value is formatted here only when that hook returns False.
  ''' </summary>
  Public ReadOnly Property Debtor_DDAmount_Formatted() As String
    Get
      Dim formattedValue As String = ""
      ' The string literal is the only thing the hook matches on; the property name is not passed,
      ' so changing the literal changes which override applies.
      If Not Me.UserGetFormattedValue("Debtor_DDAmount",
                                        formattedValue) Then
        ' "{0:c}" with no format provider uses the current culture. A value of 12.5 becomes 12.50
        ' with that culture's currency symbol, decimal separator and symbol placement.
        formattedValue = String.Format("{0:c}", Debtor_DDAmount)
      End If
      Return formattedValue
    End Get
  End Property
  ''' <summary>
  ''' Caption for the amount. A hook result wins; otherwise GetTextString is asked for the text key
  ''' "DDAmount", with the second argument as the text to fall back on.
  ''' </summary>
  Public ReadOnly Property Debtor_DDAmount_Label() As String
    Get
      Dim label As String = ""
      ' When the hook returns True the fallback is skipped and label is returned as the call left
      ' it.
      If (Not UserGetLabelDsc("Debtor_DDAmount",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the amount. The hook's Hidden or Visible answer is final, while Defined hands
  ''' over to the default rule below.
  ''' </summary>
  Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
    Get
      ' Only three results are handled; any other value drops out of the Select to the final
      ' Return False and hides the field.
      Select Case Me.UserCodeCheckVisibility("Debtor_DDAmount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode a zero amount hides the field and any non-zero amount, such as 25,
            ' shows it; in every other view mode the field is shown regardless of value.
            Return Debtor_DDAmount <> 0
          Else
            Return True
          End If
      End Select
      ' Reached only for visibility results other than Hidden, Visible and Defined.
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The attribute ties this property to column DDRef of tblDebtor with a MaxLength of 50.
  ''' </summary>
  <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
  Public ReadOnly Property Debtor_DDRef() As String
    Get
      ' Design mode returns a literal so the designer has text to show without a loaded debtor.
      If Bootstrapper.isDesignMode Then Return "(DDRef Value)"

      ' The link is read once into a local, so the null check and the member read below act on the
      ' same object.
      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      ' With no linked debtor the result is Nothing, which the Visible default further down treats
      ' as empty.
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.DDRef
    End Get
  End Property

  ''' <summary>
  ''' Caption for DDRef uses the same hook-then-GetTextString fallback, with text key "DDRef".
  ''' </summary>
  Public ReadOnly Property Debtor_DDRef_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_DDRef",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("DDRef", "DDRef")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for DDRef follows the same Hidden, Visible or Defined dispatch as the amount.
  ''' </summary>
  Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DDRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Visual Basic's "<>" on strings treats Nothing as equal to "", so both an empty
            ' reference and a missing debtor give False here and hide the field in Display mode.
            Return Debtor_DDRef <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Nullable start date. It is Nothing when no debtor is linked and also when the debtor's own
  ''' value is Nothing; the Formatted and Visible members both depend on this through HasValue.
  ''' </summary>
  <VSEditor("tblDebtor", "DDStartDate")>
  Public ReadOnly Property Debtor_DDStartDate() As Date?
    Get
      ' The design-time value is a string literal that is implicitly converted to a Date.
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

      ' Same single read of the debtor link as the other value properties.
      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.DDStartDate
    End Get
  End Property
  ''' <summary>
  ''' Formatted start date. The hook is tried first; otherwise the date is rendered as a two-digit
  ''' day, the abbreviated month name and a two-digit year, separated by hyphens.
  ''' </summary>
  Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If Not Me.UserGetFormattedValue("Debtor_DDStartDate",
                                        formattedValue) Then
        ' A missing date leaves the result as "" rather than formatting Nothing.
        ' Debtor_DDStartDate is evaluated twice here, and each evaluation goes back through
        ' Debtor_DebtorLK.
        If Debtor_DDStartDate.HasValue Then
          ' CurrentUICulture chooses the language of the month abbreviation. It differs from the
          ' amount above, which formats with CurrentCulture.
          formattedValue = String.Format(Globalization.CultureInfo.CurrentUICulture,
                                           "{0:dd-MMM-yy}",
                                           Debtor_DDStartDate)
        End If
      End If
      Return formattedValue
    End Get
  End Property
  ''' <summary>
  ''' Caption key "DDStartDate", with "DDStart Date" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_DDStartDate_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_DDStartDate",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the start date follows the same dispatch as the other fields.
  ''' </summary>
  Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DDStartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the date shows only when HasValue is True, which excludes both a
            ' missing debtor and an unset date; other view modes always show it.
            Return Debtor_DDStartDate.HasValue
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Gift-aid agreement date, read through the debtor link like DDStartDate; it is Nothing when no
  ''' debtor is linked or no date is stored.
  ''' </summary>
  <VSEditor("tblDebtor", "GiftAidAgreementDate")>
  Public ReadOnly Property Debtor_GiftAidAgreementDate() As Date?
    Get
      ' Design mode returns a fixed date converted from a string literal.
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.GiftAidAgreementDate
    End Get
  End Property
  ''' <summary>
  ''' Formatted the same two-step way as the start date: hook override first, then "dd-MMM-yy" under
  ''' CurrentUICulture, and "" when the date is missing.
  ''' </summary>
  Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If Not Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate",
                                        formattedValue) Then
        If Debtor_GiftAidAgreementDate.HasValue Then
          formattedValue = String.Format(Globalization.CultureInfo.CurrentUICulture,
                                           "{0:dd-MMM-yy}",
                                           Debtor_GiftAidAgreementDate)
        End If
      End If
      Return formattedValue
    End Get
  End Property
  ''' <summary>
  ''' Caption key "GiftAidAgreementDate", with "Gift Aid Agreement Date" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_GiftAidAgreementDate",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the gift-aid date follows the same hook dispatch as the other fields.
  ''' </summary>
  Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the field is hidden until a date is present.
            Return Debtor_GiftAidAgreementDate.HasValue
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Mapped by the attribute to tblContact with MaxLength 100, yet read through the same debtor
  ''' link as the tblDebtor fields.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property Debtor_ContactName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ContactName Value)"

      ' A missing debtor yields Nothing, which the Display-mode test below reads as an empty name.
      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.ContactName
    End Get
  End Property

  ''' <summary>
  ''' Caption key "ContactName", with "Contact Name" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_ContactName_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_ContactName",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the contact name follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' An empty or missing name hides the field in Display mode.
            Return Debtor_ContactName <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Boolean read-through of the Individual flag.
  ''' </summary>
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Debtor_Individual() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        ' Return Nothing in a Boolean property yields False, so a missing debtor reads the same as
        ' an unset flag.
        Return Nothing
      End If
      Return ensl.Individual
    End Get
  End Property
  ''' <summary>
  ''' Caption key "Individual", with the same text as its fallback.
  ''' </summary>
  Public ReadOnly Property Debtor_Individual_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_Individual",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("Individual", "Individual")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the Individual flag follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_Individual_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Both branches of the default return True, so the flag is shown in every view mode
            ' unless the hook answers Hidden; a False value is displayed rather than treated as
            ' empty.
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Integer category code, mapped by the attribute to tblContact; design mode returns 1.
  ''' </summary>
  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Debtor_ContactCategory() As Integer
    Get
      If Bootstrapper.isDesignMode Then Return 1

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        ' Return Nothing in an Integer property yields 0, so "no debtor" and a stored 0 cannot be
        ' told apart.
        Return Nothing
      End If
      Return ensl.ContactCategory
    End Get
  End Property

  ''' <summary>
  ''' Caption key "ContactCategory", with "Contact Category" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_ContactCategory_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_ContactCategory",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the category follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode category 0 hides the field and a value such as 3 shows it; this also
            ' hides the field when no debtor is linked.
            Return Debtor_ContactCategory <> 0
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Title, mapped by the attribute to tblContact with MaxLength 10.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property Debtor_Title() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Title Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        ' Nothing when no debtor is linked.
        Return Nothing
      End If
      Return ensl.Title
    End Get
  End Property

  ''' <summary>
  ''' Caption key "Title", with the same text as its fallback.
  ''' </summary>
  Public ReadOnly Property Debtor_Title_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_Title",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the title follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_Title_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' An empty or missing title hides the field in Display mode.
            Return Debtor_Title <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' First name, mapped by the attribute to tblContact with MaxLength 30.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property Debtor_FirstName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(FirstName Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.FirstName
    End Get
  End Property

  ''' <summary>
  ''' Caption key "FirstName", with "First Name" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_FirstName_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_FirstName",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the first name follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the field hides when the name is empty or no debtor is linked.
            Return Debtor_FirstName <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Last name, with the same tblContact mapping and 30-character limit as the first name.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property Debtor_LastName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LastName Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.LastName
    End Get
  End Property

  ''' <summary>
  ''' Caption key "LastName", with "Last Name" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_LastName_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_LastName",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the last name follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_LastName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the field hides when the name is empty or no debtor is linked.
            Return Debtor_LastName <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' First address line, mapped by the attribute to tblContact with MaxLength 50; it is Nothing
  ''' without a linked debtor.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Debtor_AddressLine1() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.AddressLine1
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine1_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_AddressLine1",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the first address line follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_AddressLine1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode each address line hides on its own, so a blank line leaves no empty
            ' row.
            Return Debtor_AddressLine1 <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Second address line, with the same mapping and limit as the first.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Debtor_AddressLine2() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.AddressLine2
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine2_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_AddressLine2",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the second address line follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_AddressLine2_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the line hides when empty or when no debtor is linked.
            Return Debtor_AddressLine2 <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Town, mapped by the attribute to tblContact with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Debtor_Town() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Town Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.Town
    End Get
  End Property

  ''' <summary>
  ''' Caption key "Town", with the same text as its fallback.
  ''' </summary>
  Public ReadOnly Property Debtor_Town_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_Town",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("Town", "Town")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the town follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_Town_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the town hides when empty or when no debtor is linked.
            Return Debtor_Town <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' County, mapped by the attribute to tblContact with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Debtor_County() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(County Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.County
    End Get
  End Property

  ''' <summary>
  ''' Caption key "County", with the same text as its fallback.
  ''' </summary>
  Public ReadOnly Property Debtor_County_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_County",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("County", "County")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the county follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_County_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the county hides when empty or when no debtor is linked.
            Return Debtor_County <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Post code, mapped by the attribute to tblContact with MaxLength 10.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Debtor_PostCode() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(PostCode Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.PostCode
    End Get
  End Property

  ''' <summary>
  ''' Caption key "PostCode", with "Post Code" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_PostCode_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_PostCode",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the post code follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_PostCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the post code hides when empty or when no debtor is linked.
            Return Debtor_PostCode <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Email, mapped by the attribute to tblContact with MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Debtor_Email() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Email Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.Email
    End Get
  End Property

  ''' <summary>
  ''' Caption key "Email", with the same text as its fallback.
  ''' </summary>
  Public ReadOnly Property Debtor_Email_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_Email",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the email follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_Email_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the email hides when empty or when no debtor is linked.
            Return Debtor_Email <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Mobile number, mapped by the attribute to tblContact with MaxLength 20.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Debtor_Mobile1() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.Mobile1
    End Get
  End Property

  ''' <summary>
  ''' Caption key "Mobile1", with "Mobile 1" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_Mobile1_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_Mobile1",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the mobile number follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the mobile number hides when empty or when no debtor is linked.
            Return Debtor_Mobile1 <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Land line, mapped by the attribute to tblContact with MaxLength 20.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Debtor_LandLine1() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.LandLine1
    End Get
  End Property

  Public ReadOnly Property Debtor_LandLine1_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_LandLine1",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the land line follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the land line hides when empty or when no debtor is linked.
            Return Debtor_LandLine1 <> ""
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Nullable Guid read through the debtor link; it is Nothing when no debtor is linked.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Debtor_ZendevioContactID() As System.Guid?
    Get
      ' Design mode parses a fixed Guid literal, so the designer shows a value of the correct
      ' type.
      If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.ZendevioContactID
    End Get
  End Property

  ''' <summary>
  ''' Caption key "ZendevioContactID", with "Zendevio Contact ID" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_ZendevioContactID",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the contact ID follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_ZendevioContactID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode the field shows only when HasValue is True.
            Return Debtor_ZendevioContactID.HasValue
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Boolean flag from tblContact; with no linked debtor, Return Nothing yields False.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.BlockAllCommunication
    End Get
  End Property
  ''' <summary>
  ''' Caption key "BlockAllCommunication", with "Block All Communication" as the fallback text.
  ''' </summary>
  Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_BlockAllCommunication",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Visibility for this flag follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_BlockAllCommunication_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' As with Individual, the default shows the flag in every view mode, so only a Hidden
            ' answer from the hook removes it.
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Archive flag, mapped by the attribute to tblDebtor; a missing debtor reads as False.
  ''' </summary>
  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      Dim ensl As LKDebtorViewModel = Me.Debtor_DebtorLK
      If ensl Is Nothing Then
        Return Nothing
      End If
      Return ensl.Archive
    End Get
  End Property
  ''' <summary>
  ''' Caption key "Archive", with the same text as its fallback.
  ''' </summary>
  Public ReadOnly Property Debtor_Archive_Label() As String
    Get
      Dim label As String = ""
      If (Not UserGetLabelDsc("Debtor_Archive",
                                  label)) Then
        label = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the archive flag follows the standard hook dispatch.
  ''' </summary>
  Public ReadOnly Property Debtor_Archive_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Defined
          ' Get the Default Behaviour
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Both branches return True, so the archive flag is always shown under the Defined
            ' rule, whatever its value.
            Return True
          Else
            Return True
          End If
      End Select
      ' Reached only for visibility results other than Hidden, Visible and Defined, which hides
      ' the field.
      Return False
    End Get
  End Property

#End Region 'Properties

#End Region 'Tortenix

End Class
