' Exposes an activity's recipient contact as read-only, bindable fields (names, emails, phones,
' address), each read through one cached contact lookup, together with a label and, for most
' fields, a visibility flag. Recipient_ContactLK is the hub. Reading it starts a background load
' when Recipient holds an ID the cached lookup does not match. Setting it copies the lookup's ID
' back into Recipient and raises a modified flag. In design mode each value property returns a
' fixed placeholder instead of touching the lookup. Labels ask a user-code hook first and then
' fall back to a shared text table; visibility flags take a user-code verdict and otherwise apply
' a View-mode rule.
Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class ContactActivityItemViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Decides whether the anonymised-date field shows. A Hide or Show verdict from user code wins
  ''' outright. With no verdict (Null), View mode shows the field only when the date has a value,
  ''' and any other mode always shows it. An enum value not listed falls to Case Else and hides the
  ''' field.
  ''' </summary>
  Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' In a single-line nested If, the Else binds to the inner If, so in View mode this line
          ' always returns. The Return True below is reached only outside View mode.
          If Me.ViewMode = ViewModeEnum.View Then If Me.ContactID_AnonymisedDate Is Nothing Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Cached contact lookup for the Recipient ID. Every Recipient_* value property below reads
  ''' through it, so they all return Nothing until a lookup matching Recipient is in place.
  ''' </summary>
  Public Property Recipient_ContactLK As LKContactViewModel
    Get
      ' A load is needed when Recipient has a value and the cache is empty or holds another
      ' contact. For example, with Recipient = 42 and a cached lookup whose ID is 17, a load for
      ' 42 starts, and this read still returns the lookup for 17.
      If [Recipient] IsNot Nothing AndAlso (m_Recipient_ContactLK Is Nothing OrElse m_Recipient_ContactLK.ID <> [Recipient]) Then
        ' The task is started but not awaited, so the getter returns at once and the loaded lookup
        ' is seen only on a later read. An exception inside the task stays in the discarded Task
        ' and does not reach the caller. Each read made while the cache is still missing or
        ' mismatched starts another such task.
        Task.Run(Async Function()
                   Await EnsureRecipient_ContactLKLoaded()
                 End Function)
      End If
      Return m_Recipient_ContactLK
    End Get
    Set(value As LKContactViewModel)
      ' The cache is replaced even when value is Nothing. In that case Recipient keeps its ID, so
      ' the next read finds no cache and starts a reload for the same contact.
      m_Recipient_ContactLK = value
      ' Recipient is rewritten only when it disagrees with the new lookup's ID. The explicit Is
      ' Nothing test makes sure a Recipient with no value yet still takes the ID. Assigning a
      ' lookup that already matches leaves the modified flags untouched.
      If m_Recipient_ContactLK IsNot Nothing AndAlso ([Recipient] <> m_Recipient_ContactLK.ID OrElse [Recipient] Is Nothing) Then
        [Recipient] = m_Recipient_ContactLK.ID
        ' When the item sits in a parent collection, the change is flagged on that collection;
        ' otherwise the item marks itself as modified.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Null-conditional access makes this Nothing while no lookup is cached, rather than throwing.
  ''' </summary>
  Public ReadOnly Property Recipient_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)" Else Return Recipient_ContactLK?.DisplayName
    End Get
  End Property
  ''' <summary>
  ''' The attribute ties the property to the ContactName column of tblContact with a maximum length
  ''' of 100.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property Recipient_ContactName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ContactName Value)" Else Return Recipient_ContactLK?.ContactName
    End Get
  End Property
  ''' <summary>
  ''' Resolves the caption for Recipient_ContactName. The property name is offered to the user-code
  ''' hook, which fills result ByRef and returns True when it supplies its own label.
  ''' </summary>
  Public ReadOnly Property Recipient_ContactName_Label As String
    Get
      Dim result As String = ""
      ' When the hook declines, the fallback is the shared text table, keyed by the bare column
      ' name rather than the Recipient_ property name. So with no override the label is whatever
      ' GetTextString returns for "ContactName" with "Contact Name" passed alongside.
      If Not Me.UserGetLabelDsc(NameOf(Recipient_ContactName), result) Then result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Same decision order as the anonymised-date flag, but emptiness is judged on the contact name
  ''' string.
  ''' </summary>
  Public ReadOnly Property Recipient_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_ContactName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' VB's = treats Nothing as equal to "". So in View mode, before the lookup has loaded,
          ' the name is Nothing, the comparison is True, and the field is hidden.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_ContactName = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Recipient_Individual As Boolean
    Get
      ' If(…, False) turns a missing lookup, or a missing Individual value, into False. A checkbox
      ' bound here therefore reads unchecked until a lookup with a value is cached.
      If Bootstrapper.isDesignMode Then Return False Else Return If(Recipient_ContactLK?.Individual, False)
    End Get
  End Property
  Public ReadOnly Property Recipient_Individual_Label As String
    Get
      Dim result As String = ""
      ' Key and fallback text are the same word here, so a missing table entry and an untranslated
      ' one look alike.
      If Not Me.UserGetLabelDsc(NameOf(Recipient_Individual), result) Then result = EnsembleViewModel.GetTextString("Individual", "Individual")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_Individual")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' Both branches return True because a Boolean has no empty state. With no user-code
          ' verdict this field is shown in every mode.
          If Me.ViewMode = ViewModeEnum.View Then Return True Else Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Title column, limited to 10 characters.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property Recipient_Title As String
    Get
      ' The design-time placeholder lets a designer surface show a sample value without a data
      ' context.
      If Bootstrapper.isDesignMode Then Return "(Title Value)" Else Return Recipient_ContactLK?.Title
    End Get
  End Property
  Public ReadOnly Property Recipient_Title_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_Title), result) Then result = EnsembleViewModel.GetTextString("Title", "Title")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_Title")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' For example, in Edit mode a blank Title skips the View check and returns True, so the
          ' field stays visible; in View mode the same blank Title returns False.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_Title = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' FirstName, MiddleName and LastName each allow 30 characters.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property Recipient_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(FirstName Value)" Else Return Recipient_ContactLK?.FirstName
    End Get
  End Property
  Public ReadOnly Property Recipient_FirstName_Label As String
    Get
      Dim result As String = ""
      ' Override lookup uses NameOf, so renaming the property also changes the key user code must
      ' answer to.
      If Not Me.UserGetLabelDsc(NameOf(Recipient_FirstName), result) Then result = EnsembleViewModel.GetTextString("FirstName", "First Name")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_FirstName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' An empty first name hides the field only in View mode; a verdict of Show from user
          ' code keeps it even when empty.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_FirstName = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property Recipient_MiddleName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(MiddleName Value)" Else Return Recipient_ContactLK?.MiddleName
    End Get
  End Property
  Public ReadOnly Property Recipient_MiddleName_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_MiddleName), result) Then result = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_MiddleName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_MiddleName = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' LastName is read from the same cached lookup as the other name parts, so all of them change
  ''' together when the lookup is replaced.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property Recipient_LastName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LastName Value)" Else Return Recipient_ContactLK?.LastName
    End Get
  End Property
  Public ReadOnly Property Recipient_LastName_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_LastName), result) Then result = EnsembleViewModel.GetTextString("LastName", "Last Name")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_LastName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_LastName = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' KnownAs allows 100 characters, the same as ContactName.
  ''' </summary>
  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property Recipient_KnownAs As String
    Get
      If Bootstrapper.isDesignMode Then Return "(KnownAs Value)" Else Return Recipient_ContactLK?.KnownAs
    End Get
  End Property
  Public ReadOnly Property Recipient_KnownAs_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_KnownAs), result) Then result = EnsembleViewModel.GetTextString("KnownAs", "Known As")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_KnownAs")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' A lookup whose KnownAs is Nothing and one whose KnownAs is "" behave the same here:
          ' both hide the field in View mode.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_KnownAs = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Personal email, 100 characters; WorkEmail below is a separate column with the same limit.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Recipient_Email As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Email Value)" Else Return Recipient_ContactLK?.Email
    End Get
  End Property
  Public ReadOnly Property Recipient_Email_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_Email), result) Then result = EnsembleViewModel.GetTextString("Email", "Email")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_Email")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' Hiding is judged on the personal address alone, independent of whether WorkEmail has a
          ' value.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_Email = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property Recipient_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)" Else Return Recipient_ContactLK?.WorkEmail
    End Get
  End Property
  Public ReadOnly Property Recipient_WorkEmail_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_WorkEmail), result) Then result = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Each email flag is computed separately, so in View mode either, both or neither address may
  ''' show.
  ''' </summary>
  Public ReadOnly Property Recipient_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_WorkEmail")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_WorkEmail = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The website column allows 256 characters, the longest limit in this group.
  ''' </summary>
  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public ReadOnly Property Recipient_WebSiteURL As String
    Get
      If Bootstrapper.isDesignMode Then Return "(WebSiteURL Value)" Else Return Recipient_ContactLK?.WebSiteURL
    End Get
  End Property
  Public ReadOnly Property Recipient_WebSiteURL_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_WebSiteURL), result) Then result = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_WebSiteURL")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_WebSiteURL = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' LandLine1, LandLine2, Mobile1 and Mobile2 each allow 20 characters.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Recipient_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)" Else Return Recipient_ContactLK?.LandLine1
    End Get
  End Property
  Public ReadOnly Property Recipient_LandLine1_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_LandLine1), result) Then result = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_LandLine1")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' For example, in View mode a contact with only Mobile1 filled shows that field while
          ' both land-line fields return False.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_LandLine1 = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property Recipient_LandLine2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LandLine2 Value)" Else Return Recipient_ContactLK?.LandLine2
    End Get
  End Property
  Public ReadOnly Property Recipient_LandLine2_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_LandLine2), result) Then result = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_LandLine2")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_LandLine2 = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Mobile values pass through the lookup unchanged; no formatting is applied here.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Recipient_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)" Else Return Recipient_ContactLK?.Mobile1
    End Get
  End Property
  Public ReadOnly Property Recipient_Mobile1_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_Mobile1), result) Then result = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_Mobile1")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' The string passed to UserCodeCheckVisibility must match the property name exactly,
          ' because user code keys its verdicts by that text.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_Mobile1 = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
  Public ReadOnly Property Recipient_Mobile2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile2 Value)" Else Return Recipient_ContactLK?.Mobile2
    End Get
  End Property
  Public ReadOnly Property Recipient_Mobile2_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_Mobile2), result) Then result = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_Mobile2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_Mobile2")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_Mobile2 = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Address lines allow 50 characters each, as do Town and County.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Recipient_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)" Else Return Recipient_ContactLK?.AddressLine1
    End Get
  End Property
  Public ReadOnly Property Recipient_AddressLine1_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_AddressLine1), result) Then result = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_AddressLine1")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' Each address line hides independently in View mode, so a contact with only
          ' AddressLine1 shows one line.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_AddressLine1 = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Recipient_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)" Else Return Recipient_ContactLK?.AddressLine2
    End Get
  End Property
  Public ReadOnly Property Recipient_AddressLine2_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_AddressLine2), result) Then result = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_AddressLine2")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_AddressLine2 = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Recipient_Town As String
    Get
      ' With no lookup cached, this returns Nothing and the matching flag hides the field in View
      ' mode.
      If Bootstrapper.isDesignMode Then Return "(Town Value)" Else Return Recipient_ContactLK?.Town
    End Get
  End Property
  Public ReadOnly Property Recipient_Town_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_Town), result) Then result = EnsembleViewModel.GetTextString("Town", "Town")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_Town")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_Town = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' County is read and shown on the same terms as Town.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Recipient_County As String
    Get
      If Bootstrapper.isDesignMode Then Return "(County Value)" Else Return Recipient_ContactLK?.County
    End Get
  End Property
  Public ReadOnly Property Recipient_County_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_County), result) Then result = EnsembleViewModel.GetTextString("County", "County")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_County")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_County = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' PostCode allows 10 characters, matching Title.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Recipient_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(PostCode Value)" Else Return Recipient_ContactLK?.PostCode
    End Get
  End Property
  Public ReadOnly Property Recipient_PostCode_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc(NameOf(Recipient_PostCode), result) Then result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return result
    End Get
  End Property
  Public ReadOnly Property Recipient_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Recipient_PostCode")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Null
          ' Outside View mode an empty post code still returns True.
          If Me.ViewMode = ViewModeEnum.View Then If Recipient_PostCode = "" Then Return False Else Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' CountryCode allows 3 characters.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property Recipient_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(CountryCode Value)" Else Return Recipient_ContactLK?.CountryCode
    End Get
  End Property
  Public ReadOnly Property Recipient_CountryCode_Label As String
    Get
      Dim result As String = ""
      ' Same label fallback as the other fields, keyed by "CountryCode".
      If Not Me.UserGetLabelDsc(NameOf(Recipient_CountryCode), result) Then result = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      Return result
    End Get
  End Property
End Class
