' Exposes a debtor's direct-debit, gift-aid, contact, address and communication details as
' read-only view-model properties, each read through Debtor_DebtorLK with the null-conditional
' operator. Every field comes as a set of companion properties: the value itself, a _Label text, a
' _Visible flag, and for dates a _Formatted string. The _Formatted and _Visible getters call the
' value getter again, so they follow whatever the value getter returns, design-mode sample data
' included. Visibility depends on the shared state UserCodeCheckVisibility, ViewMode and the
' current value. No property caches anything, so each read reflects the current lookup object.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.ViewModels.TortenixViewModelEnums
Imports System.ComponentModel
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class StudyMemberViewModel
  Inherits PupilActivityViewModel
  Implements ITaskPanelViewModel

  ''' <summary>
  ''' The value getter is the source for _Visible below, which reads it each time visibility is
  ''' evaluated. The table named in the attribute is tblDebtor, but the value is still read from the
  ''' Debtor_DebtorLK object.
  ''' </summary>
  <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
  Public ReadOnly Property Debtor_DDRef As String
    Get
      ' In design mode a fixed placeholder is returned so a designer surface has text to show
      ' without any loaded debtor.
      If Bootstrapper.isDesignMode Then
        Return "(DDRef Value)"
      Else
        ' When Debtor_DebtorLK is Nothing, the ?. operator yields Nothing rather than throwing, so
        ' callers must accept a null string.
        Return Debtor_DebtorLK?.DDRef
      End If
    End Get
  End Property
  Public ReadOnly Property Debtor_DDRef_Label As String
    Get
      Dim c As String = ""
      ' The label comes from UserGetLabelDsc when it returns True; only on False does the code
      ' fall back to the keyed text from EnsembleViewModel.GetTextString. The same two-step lookup
      ' is used by every _Label property in this class.
      If Not UserGetLabelDsc("Debtor_DDRef", c) Then c = EnsembleViewModel.GetTextString("DDRef", "DDRef")
      Return c
    End Get
  End Property
  Public ReadOnly Property Debtor_DDRef_Visible As Boolean
    Get
      ' The result of UserCodeCheckVisibility decides first: Hide and Show are final, and only
      ' Auto looks at the mode and the value.
      Select Case Me.UserCodeCheckVisibility("Debtor_DDRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' In Auto, the value is only tested in View mode. In any other ViewMode the field is
          ' shown even when empty, which keeps it available for input.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string equality treats Nothing and "" as equal, so both a missing debtor and an
            ' empty DDRef hide the field in View mode.
            If Debtor_DDRef = "" Then Return False
            Return True
          End If
          Return True
        ' Any CheckVisibilityEnum value other than Hide, Show or Auto hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable, so a debtor without a start date and a missing debtor both give Nothing; _Formatted
  ''' and _Visible test HasValue for that case.
  ''' </summary>
  <VSEditor("tblDebtor", "DDStartDate")>
  Public ReadOnly Property Debtor_DDStartDate As Date?
    Get
      Dim c As Date?
      If Bootstrapper.isDesignMode Then
        ' The design-mode sample date is parsed from a string literal by CDate rather than built
        ' from numbers.
        c = CDate("01-Jan-2000")
      Else
        c = Debtor_DebtorLK?.DDStartDate
      End If
      Return c
    End Get
  End Property
  Public ReadOnly Property Debtor_DDStartDate_Formatted As String
    Get
      Dim c As String = ""
      ' A formatted value supplied by UserGetFormattedValue takes priority; the built-in format is
      ' applied only when that call returns False.
      If Not Me.UserGetFormattedValue("Debtor_DDStartDate", c) Then
        ' The nullable is boxed as its underlying Date, so the format string applies. For 1
        ' January 2000 under an English UI culture, "{0:dd-MMM-yy}" gives "01-Jan-00". The month
        ' abbreviation follows CurrentUICulture, and when there is no value the result stays "".
        If Debtor_DDStartDate.HasValue Then c = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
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
  Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DDStartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For dates, an empty value means HasValue is False, so in View mode a debtor without
            ' a start date hides the field.
            If Not Debtor_DDStartDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Follows the same nullable-date pattern as Debtor_DDStartDate: Nothing when the lookup or the
  ''' date is missing, and a fixed parsed date in design mode.
  ''' </summary>
  <VSEditor("tblDebtor", "GiftAidAgreementDate")>
  Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
    Get
      Dim c As Date?
      If Bootstrapper.isDesignMode Then
        c = CDate("01-Jan-2000")
      Else
        c = Debtor_DebtorLK?.GiftAidAgreementDate
      End If
      Return c
    End Get
  End Property
  Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
    Get
      Dim c As String = ""
      If Not Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", c) Then
        ' Same two-digit-year format as the DD start date, so 1 January 2000 shows as "01-Jan-00"
        ' under an English UI culture, and a missing date stays "".
        If Debtor_GiftAidAgreementDate.HasValue Then c = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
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
      Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing agreement date hides the field only in View mode under Auto; in other
            ' modes it stays visible for entry.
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
  ''' From here on the fields are tagged with tblContact, yet they are still read from the same
  ''' Debtor_DebtorLK object as the tblDebtor fields above.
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
      Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" both count as empty here, so an unloaded debtor hides the contact
            ' name in View mode.
            If Debtor_ContactName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Debtor_Individual As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' If() turns a Nothing result from the null-conditional read into False. A missing debtor
        ' is therefore reported as not Individual, and callers cannot tell that apart from a
        ' stored False.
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
      Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' For this Boolean field, both branches of Auto return True: a False value is still
          ' meaningful, so Auto never hides it in any ViewMode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Debtor_ContactCategory As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' A missing debtor becomes 0 through If(), and _Visible below treats 0 as "no category".
        ' In design mode the value is 1, so the field shows there.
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
      Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' With an Integer field, 0 stands for empty: under Auto in View mode a category of 0,
            ' including a missing debtor, hides the field.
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
  ''' Same string pattern as the other text fields: a placeholder in design mode, otherwise the
  ''' lookup's Title, or Nothing when there is no lookup.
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
      Select Case Me.UserCodeCheckVisibility("Debtor_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or null title hides the field only when ViewMode is View under Auto.
            If Debtor_Title = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The first name follows the same nullable-string rules, and its _Visible getter hides it in
  ''' View mode when it is Nothing or "".
  ''' </summary>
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
      Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_FirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The last name is read the same way as the first name. Each is hidden on its own, so one part
  ''' of a name can show while the other is hidden.
  ''' </summary>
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
      Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' The address lines, town, county and post code below all share this pattern. Each is hidden on
  ''' its own in View mode when empty, so a partial address shows only its filled parts.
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
      Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
      Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Town is read from the lookup with ?., giving Nothing and so hidden in View mode when no debtor
  ''' is loaded.
  ''' </summary>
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
      Select Case Me.UserCodeCheckVisibility("Debtor_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_Town = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' County is handled exactly like Town; its visibility depends only on its own value, not on the
  ''' other address parts.
  ''' </summary>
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
      Select Case Me.UserCodeCheckVisibility("Debtor_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_County = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The post code is read as stored; no formatting or normalisation is applied before display or
  ''' the empty check.
  ''' </summary>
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
      Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' Email is returned as stored with no validation. Its _Visible getter only tests for Nothing or
  ''' "".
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
      Select Case Me.UserCodeCheckVisibility("Debtor_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' Mobile1 and LandLine1 below are plain strings: empty or missing numbers hide their fields in
  ''' View mode under Auto.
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
      Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_Mobile1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The landline follows the same null-to-hidden rule as Mobile1, and the two are evaluated
  ''' independently of each other.
  ''' </summary>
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
      Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' A nullable Guid, so a missing debtor or a missing ID gives Nothing, which _Visible tests with
  ''' HasValue.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Debtor_ZendevioContactID As Guid?
    Get
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a fixed Guid parsed from a literal, so HasValue is True and the
        ' field shows in the designer.
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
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
      Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode under Auto, only a Guid that is present keeps the field visible; any
            ' Guid value at all, whatever it is, counts as present.
            If Not Debtor_ZendevioContactID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' If() maps a missing debtor to False, so the view shows communication as not blocked when no
  ''' lookup is loaded.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
      End If
    End Get
  End Property
  Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_BlockAllCommunication", c) Then c = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return c
    End Get
  End Property
  Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' As with the other Boolean fields, Auto shows this flag in every ViewMode, because
          ' False is a real value and not an empty one.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Archive is tagged with tblDebtor. A missing lookup reads as False, and the flag is always
  ''' visible under Auto, like the other Booleans.
  ''' </summary>
  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' The null-conditional read plus If() keeps this getter from throwing when Debtor_DebtorLK
        ' is Nothing.
        Return If(Debtor_DebtorLK?.Archive, False)
      End If
    End Get
  End Property
  Public ReadOnly Property Debtor_Archive_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return c
    End Get
  End Property
  Public ReadOnly Property Debtor_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
