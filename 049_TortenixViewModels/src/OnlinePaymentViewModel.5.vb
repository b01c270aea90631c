' Exposes the debtor's contact details on an online payment view model as read-only display
' properties, most grouped as a value, a _Label and a _Visible property per field. Each value
' getter here first checks design mode and returns a placeholder. Otherwise it reads one field
' from the debtor lookup record returned by Debtor_DebtorLK, falling back to Nothing, False or 0
' when there is no record. Label and visibility getters consult per-user overrides first
' (UserGetLabelDsc, UserCodeCheckVisibility) and apply built-in text or rules only when no
' override answers. Visibility getters for fields that can be empty call their own value getter,
' so a missing debtor counts as empty in ViewOnly mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Threading

Partial Public Class OnlinePaymentViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region " Properties @ 5 : 2306 "

  ''' <summary>
  ''' Builds the display text for the gift aid agreement date. A per-user formatted value wins
  ''' whenever UserGetFormattedValue reports True. Otherwise the date is formatted here, and the
  ''' result is an empty string rather than Nothing when there is no date.
  ''' </summary>
  Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
    Get
      ' Starts as an empty string and is handed to UserGetFormattedValue; when that call reports
      ' True, this variable is returned as it is without further formatting.
      Dim _Result As String = ""
      If Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", _Result) = False Then
        If Me.Debtor_GiftAidAgreementDate.HasValue = True Then
          ' The pattern dd-MMM-yy gives a two-digit day, the culture's abbreviated month name and
          ' a two-digit year, joined by hyphens. CurrentUICulture is used, so the month
          ' abbreviation follows the user's interface language rather than the thread's formatting
          ' culture.
          _Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
        End If
      End If
      Return _Result
    End Get
  End Property

  ''' <summary>
  ''' Label text comes from a per-user description when UserGetLabelDsc returns True. Otherwise it
  ''' comes from EnsembleViewModel.GetTextString with a resource key and an English default. Every
  ''' _Label property below has this same shape, differing only in the override name, key and
  ''' default.
  ''' </summary>
  Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", strResult) = False Then
        ' The override is looked up under the prefixed property name "Debtor_...", while the text
        ' key is the bare field name without the prefix.
        strResult = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Resolves visibility in two stages. An explicit Hide or Show from UserCodeCheckVisibility wins
  ''' outright. Under Auto, ViewOnly mode hides the field when the date has no value, and every
  ''' other view mode shows it.
  ''' </summary>
  Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_GiftAidAgreementDate.HasValue = False Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      ' Reached only if UserCodeCheckVisibility returns something other than Hide, Show or Auto,
      ' in which case the field is hidden.
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property Debtor_ContactName As String
    Get
      ' The design-mode placeholder is returned before Debtor_DebtorLK is read, so a designer
      ' shows text without needing a loaded debtor.
      If Bootstrapper.isDesignMode = True Then Return "(ContactName Value)"
      ' The lookup is read once into a local, so the Nothing check and the field read below both
      ' use the same record.
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' Returns Nothing rather than an empty string when there is no debtor record; the visibility
      ' check below still treats this as empty.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.ContactName
    End Get
  End Property

  ''' <summary>
  ''' Same override-then-default label pattern as above, keyed on ContactName.
  ''' </summary>
  Public ReadOnly Property Debtor_ContactName_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_ContactName", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      End If

      Return strResult
    End Get
  End Property

  Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            ' VB string equality treats Nothing as equal to an empty string, so Debtor_ContactName
            ' = "" is True both for a blank name and for a missing debtor record. Either case
            ' hides the field in ViewOnly.
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_ContactName = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Debtor_Individual As Boolean
    Get
      ' A Boolean has no empty state, so design mode and a missing debtor record both fall back to
      ' False.
      If Bootstrapper.isDesignMode = True Then Return False
      Dim _LKDebtor = Me.Debtor_DebtorLK
      If _LKDebtor Is Nothing = True Then Return False

      ' Reaches the record's own Individual flag only when a debtor lookup exists.
      Return _LKDebtor.Individual
    End Get
  End Property

  Public ReadOnly Property Debtor_Individual_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_Individual", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("Individual", "Individual")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Has no empty test. Under Auto, both ViewOnly and every other view mode return True, so only an
  ''' explicit Hide from UserCodeCheckVisibility removes it. A False value is therefore displayed
  ''' rather than hidden.
  ''' </summary>
  Public ReadOnly Property Debtor_Individual_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Debtor_ContactCategory As Int32
    Get
      ' Design mode returns 1, a nonzero value, so the ViewOnly zero check below does not hide the
      ' field in a designer. A missing record returns 0, which that check does treat as empty.
      If Bootstrapper.isDesignMode = True Then Return 1
      Dim _LKDebtor = Me.Debtor_DebtorLK
      If _LKDebtor Is Nothing = True Then Return 0

      ' An integer, so unlike the text fields it can never be Nothing; zero is the only value that
      ' counts as empty.
      Return _LKDebtor.ContactCategory
    End Get
  End Property

  Public ReadOnly Property Debtor_ContactCategory_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_ContactCategory", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      End If

      Return strResult
    End Get
  End Property

  Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            ' Worked case: with Auto and ViewOnly, a missing debtor gives Debtor_ContactCategory =
            ' 0, so this branch returns False. A record with category 3 returns True.
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_ContactCategory = 0 Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property Debtor_Title As String
    Get
      ' Placeholder text for designers, as with every text field in this region.
      If Bootstrapper.isDesignMode = True Then Return "(Title Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' As with the other text fields, Nothing here means no debtor record, not a blank title.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.Title
    End Get
  End Property

  Public ReadOnly Property Debtor_Title_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_Title", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("Title", "Title")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Worked case: under Auto with ViewOnly, a debtor whose Title is Nothing makes Debtor_Title = ""
  ''' True, so this returns False. In any other view mode the same debtor still gets True.
  ''' </summary>
  Public ReadOnly Property Debtor_Title_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_Title = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property Debtor_FirstName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(FirstName Value)"
      ' Reads the lookup afresh on each call, so the value follows whatever Debtor_DebtorLK
      ' returns at that moment.
      Dim _LKDebtor = Me.Debtor_DebtorLK
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.FirstName
    End Get
  End Property

  Public ReadOnly Property Debtor_FirstName_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_FirstName", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Each text _Visible getter repeats this rule inline rather than sharing a helper. A change to
  ''' how empty text is detected has to be made in each of them.
  ''' </summary>
  Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_FirstName = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property Debtor_LastName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(LastName Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' A missing debtor record yields Nothing, which the ViewOnly check below hides.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.LastName
    End Get
  End Property

  Public ReadOnly Property Debtor_LastName_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_LastName", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Under Auto, only ViewOnly applies the empty test; any other view mode shows the last name even
  ''' when it is empty.
  ''' </summary>
  Public ReadOnly Property Debtor_LastName_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_LastName = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Debtor_AddressLine1 As String
    Get
      ' Placeholder returned before any lookup access, so design surfaces never depend on
      ' Debtor_DebtorLK.
      If Bootstrapper.isDesignMode = True Then Return "(AddressLine1 Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.AddressLine1
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine1_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_AddressLine1", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Same two-stage rule as the other text fields. Override first, then under Auto an empty or
  ''' missing first address line is hidden only in ViewOnly.
  ''' </summary>
  Public ReadOnly Property Debtor_AddressLine1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_AddressLine1 = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Debtor_AddressLine2 As String
    Get
      ' Design-mode value, returned before the lookup is touched.
      If Bootstrapper.isDesignMode = True Then Return "(AddressLine2 Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.AddressLine2
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine2_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_AddressLine2", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' A second address line is often blank. In ViewOnly with Auto it is then hidden, so the layout
  ''' drops the row instead of showing an empty value.
  ''' </summary>
  Public ReadOnly Property Debtor_AddressLine2_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_AddressLine2 = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Debtor_Town As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Town Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' Nothing when there is no debtor record, matching the other text fields so that one
      ' visibility rule fits them all.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.Town
    End Get
  End Property

  Public ReadOnly Property Debtor_Town_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_Town", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("Town", "Town")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Town shows in every view mode except ViewOnly, where Nothing or an empty string hides it
  ''' unless an override says Show.
  ''' </summary>
  Public ReadOnly Property Debtor_Town_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_Town = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Debtor_County As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(County Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' Same fallback as the other text fields: Nothing when there is no debtor record.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.County
    End Get
  End Property

  Public ReadOnly Property Debtor_County_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_County", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("County", "County")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' An explicit Show from UserCodeCheckVisibility displays the county even when it is empty,
  ''' because the empty test runs only under Auto.
  ''' </summary>
  Public ReadOnly Property Debtor_County_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_County = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Debtor_PostCode As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(PostCode Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' Returns the stored post code as it is; no formatting or casing is applied here.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.PostCode
    End Get
  End Property

  Public ReadOnly Property Debtor_PostCode_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_PostCode", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Post code follows the shared text rule; in ViewOnly with Auto, a missing debtor record or a
  ''' blank post code hides it.
  ''' </summary>
  Public ReadOnly Property Debtor_PostCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_PostCode = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Debtor_Email As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Email Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' Nothing for a missing debtor record, so the ViewOnly check below hides the email rather
      ' than showing an empty value.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.Email
    End Get
  End Property

  Public ReadOnly Property Debtor_Email_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_Email", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("Email", "Email")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' The email is tested only for emptiness here; its content is not checked before it is shown.
  ''' </summary>
  Public ReadOnly Property Debtor_Email_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_Email = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Debtor_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Mobile1 Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' Same lookup-then-field pattern as the other contact fields.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.Mobile1
    End Get
  End Property

  Public ReadOnly Property Debtor_Mobile1_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_Mobile1", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Mobile number visibility follows the shared text rule: explicit override first, then the empty
  ''' test in ViewOnly under Auto.
  ''' </summary>
  Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_Mobile1 = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Debtor_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(LandLine1 Value)"
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' Nothing here hides the field in ViewOnly through the string comparison in the visibility
      ' getter below.
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.LandLine1
    End Get
  End Property

  Public ReadOnly Property Debtor_LandLine1_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_LandLine1", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Land line visibility uses the same rule as the mobile number above.
  ''' </summary>
  Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_LandLine1 = "" Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid. Nothing means either that the debtor lookup is missing or that the contact
  ''' has no Zendevio ID.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Debtor_ZendevioContactID As Guid?
    Get
      ' Design mode returns a parsed Guid, so HasValue is True and the ViewOnly check below keeps
      ' the field visible in a designer.
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim _LKDebtor = Me.Debtor_DebtorLK
      If _LKDebtor Is Nothing = True Then Return Nothing

      Return _LKDebtor.ZendevioContactID
    End Get
  End Property

  Public ReadOnly Property Debtor_ZendevioContactID_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_ZendevioContactID", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Uses HasValue rather than comparing with an empty string, so only a null ID counts as empty;
  ''' any Guid value, including the design-mode one, is shown.
  ''' </summary>
  Public ReadOnly Property Debtor_ZendevioContactID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              ' Hide empty values
              If Me.Debtor_ZendevioContactID.HasValue = False Then
                Return False
              End If

              ' Show everything else
              Return True
            Case Else ' Show everything when user has access
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
    Get
      ' Boolean fallback: design mode and a missing debtor record both read as False.
      If Bootstrapper.isDesignMode = True Then Return False
      Dim _LKDebtor = Me.Debtor_DebtorLK
      If _LKDebtor Is Nothing = True Then Return False

      Return _LKDebtor.BlockAllCommunication
    End Get
  End Property

  Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_BlockAllCommunication", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Like Individual, this has no empty test, since a Boolean is never empty. Under Auto it is
  ''' shown in every view mode, and only an explicit Hide removes it.
  ''' </summary>
  Public ReadOnly Property Debtor_BlockAllCommunication_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' This attribute names tblDebtor rather than tblContact, yet the value is still read from the
  ''' same debtor lookup record as the contact fields.
  ''' </summary>
  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      Dim _LKDebtor = Me.Debtor_DebtorLK
      ' A missing debtor record reads as False here, not as a missing value.
      If _LKDebtor Is Nothing = True Then Return False

      Return _LKDebtor.Archive
    End Get
  End Property

  Public ReadOnly Property Debtor_Archive_Label As String
    Get
      Dim strResult As String = ""
      If Me.UserGetLabelDsc("Debtor_Archive", strResult) = False Then
        strResult = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Shown in every view mode under Auto, so an unarchived debtor still displays False instead of
  ''' being hidden.
  ''' </summary>
  Public ReadOnly Property Debtor_Archive_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region

#Region " DesignMode "

  ''' <summary>
  ''' Builds a new instance on every read, so callers never share state through this property. It
  ''' passes a new empty OnlinePaymentViewModelCollection and True to the constructor, then attaches
  ''' a fresh, empty OnlinePaymentModel as ItemModelBase.
  ''' </summary>
  Public Shared ReadOnly Property OnlinePaymentViewModel_DesignMode As OnlinePaymentViewModel
    Get
      Dim _Result As New OnlinePaymentViewModel(New OnlinePaymentViewModelCollection, True)
      Dim _Model As New OnlinePaymentModel
      ' The model is assigned after construction, so the returned instance carries an
      ' OnlinePaymentModel with no data loaded into it.
      _Result.ItemModelBase = _Model
      Return _Result
    End Get
  End Property

#End Region

End Class
