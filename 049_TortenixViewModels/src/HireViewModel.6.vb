' Exposes the hired party's booker and hirer contact as flat, read-only properties that a view can
' bind to. Most fields come as three members: a value getter, a _Label getter and a _Visible
' getter. A value getter returns a fixed placeholder in design mode; otherwise it reads through
' Booker_BookerLK or HirerID_ContactLK with ?., so a missing lookup gives Nothing or False. Labels
' come from UserGetLabelDsc, falling back to GetTextString. Visibility asks
' UserCodeCheckVisibility first and applies the view-mode and emptiness rule only on
' CheckStandard. HirerID_ContactLK starts a background load whenever its cached contact does not
' match HirerID, so every HirerID_ value read outside design mode can start one.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports System.Runtime.CompilerServices

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

#Region " Contstruction "

#End Region

#Region " ViewModel lookup sub members "

#Region " Booker_BookerLK "

  ''' <summary>
  ''' The attribute names the tblContact column this field edits and its length limit, here 50
  ''' characters.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Booker_Town As String
    Get
      ' In design mode a fixed placeholder is returned and Booker_BookerLK is never read.
      If Bootstrapper.isDesignMode Then Return _
      "(Town Value)"
      ' Returns Nothing while Booker_BookerLK is Nothing.
      Return Booker_BookerLK?.Town
    End Get
  End Property

  ''' <summary>
  ''' Nothing is cached here. Every read calls UserGetLabelDsc again and, when that call returns
  ''' False, calls GetTextString as well.
  ''' </summary>
  Public ReadOnly Property Booker_Town_Label As String
    Get
      ' Starts as "" before it is handed to UserGetLabelDsc. Whatever that call leaves in it is
      ' kept only when the call returns True.
      Dim stringAttr As String = ""
      ' A user label stored under the prefixed name Booker_Town takes precedence. Otherwise the
      ' text entry keyed "Town" is used, with "Town" as the fallback text.
      If Not UserGetLabelDsc("Booker_Town", stringAttr) Then stringAttr = GetTextString("Town", "Town")
      ' If UserGetLabelDsc returns True with an empty description, that empty text is returned.
      ' The GetTextString fallback applies only when the call returns False.
      Return stringAttr
    End Get
  End Property

  ''' <summary>
  ''' Example: with CheckStandard and ViewMode Read, a Town of "Ashby" gives True, while an empty
  ''' Town or a missing booker gives False. With any other ViewMode the result is True whatever the
  ''' Town holds.
  ''' </summary>
  Public ReadOnly Property Booker_Town_Visible As Boolean
    Get
      ' NotVisible and Visible from UserCodeCheckVisibility override the standard rule. Only
      ' CheckStandard looks at the view mode and the value.
      Select Case UserCodeCheckVisibility("Booker_Town")
        ' The user hook is consulted on every read, before ViewMode or the value is looked at. A
        ' NotVisible result therefore hides the field even in edit modes.
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          ' Only ViewModeEnum.Read is tested. Every other mode takes the Else branch.
          If (ViewMode = ViewModeEnum.Read) Then
            ' In Visual Basic a Nothing string compares equal to "". The field is therefore
            ' hidden in Read mode both when the value is empty and when Booker_BookerLK is
            ' Nothing. Outside Read mode it always shows.
            If Booker_Town = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        ' Any other result, including values added to the enum later, hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The 50-character limit lives only in the attribute. The getter neither trims nor checks the
  ''' length of what the lookup holds.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Booker_County As String
    Get
      ' The placeholder is not empty. Under CheckStandard in Read mode, Booker_County_Visible
      ' therefore shows the field at design time.
      If Bootstrapper.isDesignMode Then Return _
      "(County Value)"
      ' ?. yields Nothing instead of throwing when Booker_BookerLK is Nothing.
      Return Booker_BookerLK?.County
    End Get
  End Property

  ''' <summary>
  ''' The text key "County" carries no Booker_ prefix, so this text entry is not specific to the
  ''' booker. Only the user label key is.
  ''' </summary>
  Public ReadOnly Property Booker_County_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("Booker_County", stringAttr) Then stringAttr = GetTextString("County", "County")
      Return stringAttr
    End Get
  End Property

  ''' <summary>
  ''' Follows the same order as the Town check. Because the emptiness test reads Booker_County, it
  ''' also goes through Booker_BookerLK on each evaluation.
  ''' </summary>
  Public ReadOnly Property Booker_County_Visible As Boolean
    Get
      ' The key passed is the property's own prefixed name, the same key used for this field's
      ' user label.
      Select Case UserCodeCheckVisibility("Booker_County")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            ' A value of a single space is not equal to "", so whitespace-only text still shows in
            ' Read mode. Only Nothing or a zero-length string hides the field.
            If Booker_County = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The limit here is 10 characters, the shortest of the Booker text fields.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Booker_PostCode As String
    Get
      ' In design mode the placeholder is returned, so the post code field never reads as empty
      ' there.
      If Bootstrapper.isDesignMode Then Return _
      "(PostCode Value)"
      ' The stored post code is passed through exactly as the lookup holds it, with no formatting
      ' or case change.
      Return Booker_BookerLK?.PostCode
    End Get
  End Property

  Public ReadOnly Property Booker_PostCode_Label As String
    Get
      Dim stringAttr As String = ""
      ' The key "PostCode" has no space, but the default text "Post Code" has one, so a missing
      ' text entry still gives a spaced label.
      If Not UserGetLabelDsc("Booker_PostCode", stringAttr) Then stringAttr = GetTextString("PostCode", "Post Code")
      Return stringAttr
    End Get
  End Property

  ''' <summary>
  ''' Hidden in Read mode when the booker has no post code. Every edit mode shows it.
  ''' </summary>
  Public ReadOnly Property Booker_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_PostCode")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If Booker_PostCode = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The limit is 100 characters, twice that of Town and County. The property is ReadOnly, so an
  ''' edited email cannot be written back through it.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Booker_Email As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(Email Value)"
      ' Returns Nothing, not "", when there is no booker. The emptiness test in
      ' Booker_Email_Visible treats both the same.
      Return Booker_BookerLK?.Email
    End Get
  End Property

  Public ReadOnly Property Booker_Email_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("Booker_Email", stringAttr) Then stringAttr = GetTextString("Email", "Email")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property Booker_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Email")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If Booker_Email = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The number is held as a String, so leading zeros and characters such as + or spaces are kept.
  ''' The limit is 20 characters.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Booker_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(Mobile1 Value)"
      Return Booker_BookerLK?.Mobile1
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile1_Label As String
    Get
      Dim stringAttr As String = ""
      ' As with the post code, the default text "Mobile 1" adds a space that the key lacks.
      If Not UserGetLabelDsc("Booker_Mobile1", stringAttr) Then stringAttr = GetTextString("Mobile1", "Mobile 1")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Mobile1")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            ' Example: in Read mode with CheckStandard, a booker with no mobile number hides this
            ' row, and one with a number shows it.
            If Booker_Mobile1 = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Maps to the same tblContact column and 20-character limit as HirerID_LandLine1 further down,
  ''' but reads it from the booker lookup.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Booker_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(LandLine1 Value)"
      Return Booker_BookerLK?.LandLine1
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine1_Label As String
    Get
      Dim stringAttr As String = ""
      ' Falls back to GetTextString with the key "LandLine1", the same key that
      ' HirerID_LandLine1_Label uses.
      If Not UserGetLabelDsc("Booker_LandLine1", stringAttr) Then stringAttr = GetTextString("LandLine1", "Land Line 1")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LandLine1")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If Booker_LandLine1 = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute carries no MaxLength, and the value is a Guid? rather than a String.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Booker_ZendevioContactID As Guid?
    Get
      ' The design-mode result is a non-Nothing Guid, so HasValue is True there and
      ' Booker_ZendevioContactID_Visible shows the field under CheckStandard in Read mode.
      If Bootstrapper.isDesignMode Then Return _
      Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returns Nothing when Booker_BookerLK is Nothing. The ?. operator lifts the member to Guid?
      ' whatever its type on the lookup.
      Return Booker_BookerLK?.ZendevioContactID
    End Get
  End Property

  Public ReadOnly Property Booker_ZendevioContactID_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("Booker_ZendevioContactID", stringAttr) Then stringAttr = GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
    Get
      ' Same hook-first order as the text fields. Only the Read-mode emptiness test differs, using
      ' HasValue.
      Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            ' The contact ID is a nullable Guid, so emptiness is tested with HasValue rather
            ' than by comparing with "".
            If Not Booker_ZendevioContactID.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Exposed as a plain Boolean, not Boolean?.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Booker_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return _
      False
      ' If(..., False) turns a missing booker into False, so a missing booker and a booker whose
      ' flag is off read the same.
      Return If(Booker_BookerLK?.BlockAllCommunication, False)
    End Get
  End Property

  Public ReadOnly Property Booker_BlockAllCommunication_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("Booker_BlockAllCommunication", stringAttr) Then stringAttr = GetTextString("BlockAllCommunication", "Block All Communication")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
    Get
      ' Under the standard rule this field shows whatever it holds. Only the user hook can hide
      ' it.
      Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          ' Both branches return True, so under the standard rule this check box shows in every
          ' view mode. The text fields, by contrast, hide in Read mode when empty.
          If (ViewMode = ViewModeEnum.Read) Then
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
  ''' Unlike the other Booker fields, which map to tblContact, this one maps to tblBooker.
  ''' </summary>
  <VSEditor("tblBooker", "Archive")>
  Public ReadOnly Property Booker_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return _
      False
      ' A missing booker reads as not archived, because If(..., False) replaces the Nothing that
      ' ?. yields.
      Return If(Booker_BookerLK?.Archive, False)
    End Get
  End Property

  Public ReadOnly Property Booker_Archive_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("Booker_Archive", stringAttr) Then stringAttr = GetTextString("Archive", "Archive")
      Return stringAttr
    End Get
  End Property

  ''' <summary>
  ''' Returns True when UserCodeCheckVisibility gives Visible or CheckStandard. Only NotVisible or
  ''' an unlisted result hides the field.
  ''' </summary>
  Public ReadOnly Property Booker_Archive_Visible As Boolean
    Get
      ' Keyed by the prefixed name Booker_Archive, the same key its label uses.
      Select Case UserCodeCheckVisibility("Booker_Archive")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#Region " ViewModel lookup properties "

#Region " HirerID_ContactLK "

  ''' <summary>
  ''' Backed by m_HirerID_ContactLK. The getter triggers loading lazily, and the setter pushes a
  ''' chosen contact's ID into HirerID. Every HirerID_ value getter below reads through this
  ''' property outside design mode.
  ''' </summary>
  Public Property HirerID_ContactLK As LKContactViewModel
    Get
      ' When HirerID equals Nothing, the default for its type, no load is started and the cached
      ' lookup is returned as it stands, even if it belongs to an earlier hirer.
      If HirerID <> Nothing Then
        ' A cached lookup is reused only while its ID still equals HirerID. After HirerID
        ' changes, the next read starts a load for the new ID.
        If (m_HirerID_ContactLK Is Nothing) OrElse (m_HirerID_ContactLK.ID <> HirerID) Then
          ' Each read that finds no cached contact, or one for another hirer, starts a new
          ' background load. The getter does not wait for that load, so this read returns the
          ' current field value, which can be Nothing. Repeated reads before the field is set
          ' start repeated loads.
          Task.Run(Function() EnsureHirerID_ContactLKLoaded())
        End If
      End If
      ' Can be Nothing, or can still hold an earlier hirer's contact when HirerID equals Nothing.
      Return m_HirerID_ContactLK
    End Get
    Set
      ' The field is stored before HirerID is synced. Once HirerID takes the new ID, the
      ' getter's ID check matches and starts no load for it.
      m_HirerID_ContactLK = Value
      ' Assigning Nothing clears the lookup but leaves HirerID and the modified flags untouched.
      ' Assigning a contact whose ID already equals HirerID also marks nothing modified.
      If m_HirerID_ContactLK IsNot Nothing AndAlso HirerID <> m_HirerID_ContactLK.ID Then
        ' The stored contact's ID is copied into HirerID, so afterwards HirerID and
        ' m_HirerID_ContactLK.ID agree.
        HirerID = m_HirerID_ContactLK.ID
        ' An attached record reports the change through its parent collection's Modified flag. A
        ' detached one sets its own flag through the CommonViewModel base.
        If Attached Then
          ' In this branch only the parent collection's flag is set. Me.Modified is left as it
          ' was.
          ParentCollection.Modified = True
        Else
          ' Reached only when the record is not attached and the assigned contact's ID differed
          ' from HirerID.
          Me.Modified = True
        End If
      End If
    End Set
  End Property

#End Region

#End Region

#Region " ViewModel lookup properties sub members "

#Region " HirerID_ContactLK "

  Public ReadOnly Property HirerID_DisplayName As String
    Get
      ' In design mode the placeholder is returned before HirerID_ContactLK is read, so no
      ' background load starts.
      If Bootstrapper.isDesignMode Then Return _
      "(DisplayName)"
      ' All HirerID_ fields read through HirerID_ContactLK, so each read can start a background
      ' load while the contact is missing or outdated. Binding many of these fields can start
      ' many loads at once. This field has no label or visibility companion.
      Return HirerID_ContactLK?.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' Like every HirerID_ value it is read-only here. A change of hirer comes through the
  ''' HirerID_ContactLK setter or through HirerID.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property HirerID_ContactName As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(ContactName Value)"
      ' Returns Nothing while no matching contact is stored, for example just after HirerID
      ' changes and before the load started by the getter has delivered a contact.
      Return HirerID_ContactLK?.ContactName
    End Get
  End Property

  Public ReadOnly Property HirerID_ContactName_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_ContactName", stringAttr) Then stringAttr = GetTextString("ContactName", "Contact Name")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_ContactName_Visible As Boolean
    Get
      ' The user hook runs first. Only on CheckStandard does the emptiness test read
      ' HirerID_ContactName and, through it, HirerID_ContactLK.
      Select Case UserCodeCheckVisibility("HirerID_ContactName")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            ' Until a contact is stored, HirerID_ContactName is Nothing, so in Read mode the
            ' field stays hidden. Evaluating this check also goes through HirerID_ContactLK and
            ' can start a load.
            If HirerID_ContactName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Maps to tblContact.Individual. No MaxLength applies to a Boolean.
  ''' </summary>
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property HirerID_Individual As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return _
      False
      ' A contact that is missing or not yet loaded reads as False, the same as a contact marked
      ' as not an individual.
      Return If(HirerID_ContactLK?.Individual, False)
    End Get
  End Property

  Public ReadOnly Property HirerID_Individual_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_Individual", stringAttr) Then stringAttr = GetTextString("Individual", "Individual")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_Individual")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            ' Both branches return True, so under the standard rule this check box shows even in
            ' Read mode.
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
  ''' The limit is 10 characters, the shortest of the HirerID_ text fields.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property HirerID_Title As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(Title Value)"
      Return HirerID_ContactLK?.Title
    End Get
  End Property

  Public ReadOnly Property HirerID_Title_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_Title", stringAttr) Then stringAttr = GetTextString("Title", "Title")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_Title")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            ' Example: in Read mode before any contact is stored, HirerID_Title is Nothing,
            ' Nothing = "" is True, and the field is hidden. After a contact with Title "Dr" is
            ' stored, the next read shows it.
            If HirerID_Title = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' First, middle and last names each have a 30-character limit in their attributes.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property HirerID_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(FirstName Value)"
      Return HirerID_ContactLK?.FirstName
    End Get
  End Property

  Public ReadOnly Property HirerID_FirstName_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_FirstName", stringAttr) Then stringAttr = GetTextString("FirstName", "First Name")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_FirstName")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_FirstName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' An absent middle name hides this row in Read mode under CheckStandard, as with every text
  ''' field here.
  ''' </summary>
  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property HirerID_MiddleName As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(MiddleName Value)"
      Return HirerID_ContactLK?.MiddleName
    End Get
  End Property

  Public ReadOnly Property HirerID_MiddleName_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_MiddleName", stringAttr) Then stringAttr = GetTextString("MiddleName", "Middle Name")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_MiddleName")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_MiddleName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returned exactly as the contact holds it, with no trimming or case change.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property HirerID_LastName As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(LastName Value)"
      Return HirerID_ContactLK?.LastName
    End Get
  End Property

  Public ReadOnly Property HirerID_LastName_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_LastName", stringAttr) Then stringAttr = GetTextString("LastName", "Last Name")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_LastName")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_LastName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' KnownAs allows 100 characters, more than the 30 allowed for each name part.
  ''' </summary>
  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property HirerID_KnownAs As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(KnownAs Value)"
      Return HirerID_ContactLK?.KnownAs
    End Get
  End Property

  Public ReadOnly Property HirerID_KnownAs_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_KnownAs", stringAttr) Then stringAttr = GetTextString("KnownAs", "Known As")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_KnownAs")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_KnownAs = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Maps to the same tblContact Email column as Booker_Email, with the same 100-character limit,
  ''' but reads it from HirerID_ContactLK instead of Booker_BookerLK.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property HirerID_Email As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(Email Value)"
      ' The value comes from the hirer's contact, so it can differ from Booker_Email even though
      ' both map to the same column.
      Return HirerID_ContactLK?.Email
    End Get
  End Property

  Public ReadOnly Property HirerID_Email_Label As String
    Get
      Dim stringAttr As String = ""
      ' The user label key is prefixed, but the text key is not. Booker_Email and HirerID_Email
      ' therefore share the "Email" text entry while keeping separate user labels, and the same
      ' holds for LandLine1.
      If Not UserGetLabelDsc("HirerID_Email", stringAttr) Then stringAttr = GetTextString("Email", "Email")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_Email")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_Email = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' WorkEmail is a column separate from Email. Each has its own label and visibility keys.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property HirerID_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(WorkEmail Value)"
      Return HirerID_ContactLK?.WorkEmail
    End Get
  End Property

  Public ReadOnly Property HirerID_WorkEmail_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_WorkEmail", stringAttr) Then stringAttr = GetTextString("WorkEmail", "Work Email")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_WorkEmail")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_WorkEmail = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The limit is 256 characters, the largest in this class.
  ''' </summary>
  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public ReadOnly Property HirerID_WebSiteURL As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(WebSiteURL Value)"
      ' Passed through as stored. The getter neither checks nor builds a URL.
      Return HirerID_ContactLK?.WebSiteURL
    End Get
  End Property

  Public ReadOnly Property HirerID_WebSiteURL_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_WebSiteURL", stringAttr) Then stringAttr = GetTextString("WebSiteURL", "Web Site URL")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_WebSiteURL")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_WebSiteURL = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Maps to the same column and limit as Booker_LandLine1, but the value comes from the hirer's
  ''' contact.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property HirerID_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(LandLine1 Value)"
      Return HirerID_ContactLK?.LandLine1
    End Get
  End Property

  Public ReadOnly Property HirerID_LandLine1_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_LandLine1", stringAttr) Then stringAttr = GetTextString("LandLine1", "Land Line 1")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_LandLine1")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            If HirerID_LandLine1 = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property HirerID_LandLine2 As String
    Get
      If Bootstrapper.isDesignMode Then Return _
      "(LandLine2 Value)"
      Return HirerID_ContactLK?.LandLine2
    End Get
  End Property

  Public ReadOnly Property HirerID_LandLine2_Label As String
    Get
      Dim stringAttr As String = ""
      If Not UserGetLabelDsc("HirerID_LandLine2", stringAttr) Then stringAttr = GetTextString("LandLine2", "Land Line 2")
      Return stringAttr
    End Get
  End Property

  Public ReadOnly Property HirerID_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HirerID_LandLine2")
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.CheckStandard
          If (ViewMode = ViewModeEnum.Read) Then
            ' Example: in Read mode with CheckStandard, a hirer with only LandLine1 set shows that
            ' row and hides this one.
            If HirerID_LandLine2 = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

        Case Else
          ' Any result other than the three listed hides this field, as for every field in this
          ' class.
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

End Class
