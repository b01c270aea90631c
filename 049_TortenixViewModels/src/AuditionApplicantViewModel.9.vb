' Exposes a debtor's direct-debit details, Gift Aid agreement date, and contact and address fields
' as read-only properties of this view model, all read through Debtor_DebtorLK. Each field forms a
' group: a value getter that returns a fixed placeholder when Bootstrapper.isDesignMode is set and
' otherwise reads Debtor_DebtorLK with ?.; a _Label that tries UserGetLabelDsc before
' EnsembleViewModel.GetTextString; for the amount and the two dates, a _Formatted that tries
' UserGetFormattedValue before String.Format; and a _Visible that combines
' UserCodeCheckVisibility, ViewMode and the field's own value. The _Visible and _Formatted getters
' go through the value getter rather than the debtor, so changing how a value is fetched changes
' what they see. Nothing is cached or set: every read recomputes from the current debtor, mode and
' user settings, and no call order is needed.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Each field has a value property, a _Label, sometimes a _Formatted, and a _Visible, all tied
  ''' to the same "Debtor_&lt;Field&gt;" key. The visibility rule is the same throughout. A user
  ''' Hidden or Visible setting wins outright. Under Default the field shows in every mode except
  ''' View, where it shows only when it holds a value. Any other setting hides it.
  ''' </summary>
  Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
    Get
      ' The visibility, label and format lookups for one field all use this same key string, so
      ' they must be changed together.
      Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          ' Returning here skips the value getter, so under a Hidden setting Debtor_DDAccountNo is
          ' never read and its content has no effect.
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          ' Likewise a Visible setting shows the field even in View mode with an empty or missing
          ' account number.
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' ViewMode is read on each get; every mode other than View falls through to the
          ' unconditional True below.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, comparing Nothing with "" gives True, so a missing debtor or a null account
            ' number counts as empty and hides the field in View mode.
            If Debtor_DDAccountNo = "" Then Return False
            ' Any other text shows the field, including whitespace only, because " " is not equal
            ' to "" under this comparison.
            Return True
          End If
          ' Outside View mode an empty field still shows.
          Return True
        ' Any enum value other than the three handled hides the field rather than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute ties this read-only property to column DDAccountName of tblDebtor with a limit
  ''' of 60 characters; the getter itself does not check that length.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
  Public ReadOnly Property Debtor_DDAccountName As String
    Get
      ' Design mode returns a fixed, non-empty placeholder, which also makes the matching
      ' _Visible property true under Default in View mode.
      If Bootstrapper.isDesignMode Then
        Return "(DDAccountName Value)"
      Else
        ' The ?. yields Nothing when no debtor is loaded, so callers get Nothing rather than an
        ' exception.
        Return Debtor_DebtorLK?.DDAccountName
      End If
    End Get
  End Property

  ''' <summary>
  ''' The caption is worked out on every read and nothing is stored, so the user lookup and the text
  ''' lookup run each time the property is asked for.
  ''' </summary>
  Public ReadOnly Property Debtor_DDAccountName_Label As String
    Get
      ' When UserGetLabelDsc returns True this variable is returned with no further check, so an
      ' empty user caption is not replaced by the GetTextString text.
      Dim c As String = ""
      ' The user caption is used only when UserGetLabelDsc returns True. Otherwise the caption
      ' comes from GetTextString, keyed by the bare column name rather than the Debtor_ key.
      If Not UserGetLabelDsc("Debtor_DDAccountName", c) Then c = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
    Get
      ' The check runs first, so a Hidden or Visible setting decides the result without reading
      ' Debtor_DDAccountName.
      Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Traced in View mode under Default, a name such as "J Smith" gives True, while
            ' Nothing from an unloaded debtor gives False.
            If Debtor_DDAccountName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' No MaxLength is given because the column is bound as a Decimal; turning it into text is left
  ''' to Debtor_DDAmount_Formatted.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAmount")>
  Public ReadOnly Property Debtor_DDAmount As Decimal
    Get
      Dim c As Decimal
      If Bootstrapper.isDesignMode Then
        ' Design mode uses 1 rather than 0, so the non-zero check in Debtor_DDAmount_Visible keeps
        ' the amount shown and the formatted text has a figure, such as "£1.00" under en-GB.
        c = 1D
      Else
        ' A missing debtor and a null amount both become 0, so neither can be told apart from a
        ' real zero amount.
        c = If(Debtor_DebtorLK?.DDAmount, 0D)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Formatted As String
    Get
      ' When UserGetFormattedValue returns True its text is returned as is, and Debtor_DDAmount is
      ' not read at all.
      Dim c As String = ""
      ' "{0:c}" formats with the thread's current culture, so the currency symbol and decimals
      ' follow it; under en-GB, 12.5 gives "£12.50". The date fields format with
      ' CurrentUICulture instead, so the two can differ when those cultures differ.
      If Not UserGetFormattedValue("Debtor_DDAmount", c) Then c = String.Format("{0:c}", Debtor_DDAmount)
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DDAmount", c) Then c = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
      Return c
    End Get
  End Property

  ''' <summary>
  ''' Unlike the string fields, emptiness for the amount is tested as equality with zero, because
  ''' the getter cannot return Nothing.
  ''' </summary>
  Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDAmount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An exact zero hides the amount in View mode. That covers a genuine 0.00 debit as
            ' well as the 0 that stands for a missing debtor.
            If Debtor_DDAmount = 0D Then Return False
            ' Any non-zero amount shows, negative ones included; for example, -5.00 passes, while
            ' 0.00 does not.
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute sets a limit of 50 for DDRef; as with the other string columns, the getter
  ''' returns the value unchecked.
  ''' </summary>
  <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
  Public ReadOnly Property Debtor_DDRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDRef Value)"
      Else
        ' A loaded debtor with a null DDRef and no debtor at all both yield Nothing here.
        Return Debtor_DebtorLK?.DDRef
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDRef_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DDRef", c) Then c = EnsembleViewModel.GetTextString("DDRef", "DDRef")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_DDRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DDStartDate")>
  Public ReadOnly Property Debtor_DDStartDate As Date?
    Get
      ' Declared nullable, so a missing debtor or date stays Nothing instead of becoming a default
      ' Date.
      Dim c As Date?
      If Bootstrapper.isDesignMode Then
        ' Design mode gets a non-null date so the formatted and visibility properties have
        ' something to show; CDate reads this text under the current culture's rules.
        c = CDate("01-Jan-2000")
      Else
        ' Nothing when the debtor or its start date is absent.
        c = Debtor_DebtorLK?.DDStartDate
      End If
      Return c
    End Get
  End Property

  ''' <summary>
  ''' Returns "" rather than Nothing when there is no date and no user override, so bound text shows
  ''' blank.
  ''' </summary>
  Public ReadOnly Property Debtor_DDStartDate_Formatted As String
    Get
      Dim c As String = ""
      ' The user override wins even when the date is Nothing, so custom text can appear for an
      ' absent date.
      If Not UserGetFormattedValue("Debtor_DDStartDate", c) Then
        ' Only a date with a value is formatted; without one and without a user override, c
        ' keeps its starting "". Under an English UI culture, 1 Jan 2000 gives "01-Jan-00". The
        ' month abbreviation follows the UI culture, and the two-digit year drops the century.
        If Debtor_DDStartDate.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDStartDate_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DDStartDate", c) Then c = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
      Return c
    End Get
  End Property

  ''' <summary>
  ''' Tested with HasValue rather than against "", because the value is a Date? and not a string.
  ''' </summary>
  Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Only a null date hides the field in View mode; any date with a value shows.
            If Not Debtor_DDStartDate.HasValue Then Return False
            ' For example, a start date of 1 Jan 2000 shows in View mode under Default, and its
            ' _Formatted text is non-empty.
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Built the same way as Debtor_DDStartDate: a nullable date, the same design-mode value and the
  ''' same dd-MMM-yy format.
  ''' </summary>
  <VSEditor("tblDebtor", "GiftAidAgreementDate")>
  Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
    Get
      Dim c As Date?
      If Bootstrapper.isDesignMode Then
        c = CDate("01-Jan-2000")
      Else
        ' Nothing when either the debtor or its agreement date is missing.
        c = Debtor_DebtorLK?.GiftAidAgreementDate
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
    Get
      Dim c As String = ""
      If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", c) Then
        ' The nullable is passed straight to String.Format; a Date? that has a value boxes to a
        ' plain Date, so the dd-MMM-yy pattern applies. The property is read twice here, once for
        ' HasValue and once to format.
        If Debtor_GiftAidAgreementDate.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", c) Then c = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Debtor_GiftAidAgreementDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is tagged with tblContact yet read from Debtor_DebtorLK like the tblDebtor fields
  ''' above, so every contact and address value here is the debtor's.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property Debtor_ContactName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ContactName Value)"
      Else
        Return Debtor_DebtorLK?.ContactName
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_ContactName_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_ContactName", c) Then c = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_ContactName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Read through the same debtor lookup as the other fields; being a Boolean, it has no
  ''' placeholder text in design mode.
  ''' </summary>
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Debtor_Individual As Boolean
    Get
      ' The design-time value is False, the same as a missing debtor gives.
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing debtor reads as False, the same as a debtor who is not an individual.
        Return If(Debtor_DebtorLK?.Individual, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_Individual_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_Individual", c) Then c = EnsembleViewModel.GetTextString("Individual", "Individual")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' A Boolean has no empty state, so under Default it shows in View mode too; both
          ' branches return True.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          ' Even for this Boolean field, a setting outside the three handled values still hides
          ' it.
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Debtor_ContactCategory As Integer
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode gives 1, which is non-zero, so under Default the category stays visible in
        ' View mode in the designer.
        Return 1
      Else
        ' 0 stands for both no debtor and no category, and it hides the field in View mode.
        Return If(Debtor_DebtorLK?.ContactCategory, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_ContactCategory_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_ContactCategory", c) Then c = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The test is against 0 rather than Nothing, since the getter has already turned a
            ' null into 0; a category of 1 or -1 shows.
            If Debtor_ContactCategory = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute limits Title to 10 characters, the same limit PostCode carries.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property Debtor_Title As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Title Value)"
      Else
        Return Debtor_DebtorLK?.Title
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_Title_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_Title", c) Then c = EnsembleViewModel.GetTextString("Title", "Title")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_Title = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property Debtor_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        Return Debtor_DebtorLK?.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_FirstName_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_FirstName", c) Then c = EnsembleViewModel.GetTextString("FirstName", "First Name")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' First and last names are judged separately, so in View mode a debtor with only a
            ' last name shows Debtor_LastName and hides this field.
            If Debtor_FirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property Debtor_LastName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        Return Debtor_DebtorLK?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_LastName_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_LastName", c) Then c = EnsembleViewModel.GetTextString("LastName", "Last Name")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_LastName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' AddressLine1, AddressLine2, Town and County each carry a 50-character limit in their
  ''' attributes.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Debtor_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine1 Value)"
      Else
        Return Debtor_DebtorLK?.AddressLine1
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine1_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_AddressLine1", c) Then c = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Debtor_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        Return Debtor_DebtorLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine2_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_AddressLine2", c) Then c = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty second address line hides only this field; AddressLine1 and the rest of the
            ' address are checked on their own.
            If Debtor_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Debtor_Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        Return Debtor_DebtorLK?.Town
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_Town_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_Town", c) Then c = EnsembleViewModel.GetTextString("Town", "Town")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_Town = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Debtor_County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        Return Debtor_DebtorLK?.County
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_County_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_County", c) Then c = EnsembleViewModel.GetTextString("County", "County")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_County = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Debtor_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        Return Debtor_DebtorLK?.PostCode
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_PostCode_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_PostCode", c) Then c = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A postcode of "" or Nothing hides the field in View mode even when the rest of the
            ' address shows.
            If Debtor_PostCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Email shares the 100-character limit of ContactName.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Debtor_Email As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      Else
        Return Debtor_DebtorLK?.Email
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_Email_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_Email", c) Then c = EnsembleViewModel.GetTextString("Email", "Email")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' No format check is made here; any non-empty text, a valid address or not, counts as
            ' a value.
            If Debtor_Email = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Mobile1 and LandLine1 both carry a 20-character limit.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Debtor_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      Else
        Return Debtor_DebtorLK?.Mobile1
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_Mobile1_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_Mobile1", c) Then c = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Mobile1 and LandLine1 are checked independently, so a debtor with only a landline
            ' shows just Debtor_LandLine1 in View mode.
            If Debtor_Mobile1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Debtor_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LandLine1 Value)"
      Else
        Return Debtor_DebtorLK?.LandLine1
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_LandLine1_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_LandLine1", c) Then c = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_LandLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' No MaxLength is given, since the value is a nullable Guid.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Debtor_ZendevioContactID As Guid?
    Get
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        ' Design mode parses a fixed GUID literal; the result is a Guid? that has a value, so the
        ' HasValue test below shows the field in the designer.
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The ?. keeps the nullable type, so no default GUID is substituted for a missing debtor.
        c = Debtor_DebtorLK?.ZendevioContactID
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_ZendevioContactID_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_ZendevioContactID", c) Then c = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A null ID hides the field in View mode, whether the debtor is missing or the ID
            ' itself is null.
            If Not Debtor_ZendevioContactID.HasValue Then Return False
            ' Only HasValue is tested; the GUID's contents are never compared.
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
