' Exposes, for the applicant record, read-only views of two debtor lookup flags and of the booker
' contact's name, contact and address fields. Each field comes with a label property and a
' visibility property for the UI. Every value property reads through a lookup object
' (Debtor_DebtorLK or Booker_ContactLK) with null-conditional access, so a missing lookup gives
' False or Nothing instead of an exception. When Bootstrapper.isDesignMode is set, these
' properties return fixed placeholders instead. Labels come from UserGetLabelDsc keyed by property
' name, falling back to EnsembleViewModel.GetTextString; visibility comes from
' UserCodeCheckVisibility. The only writable link is Booker_ContactLK, whose setter keeps the
' Booker ID in step and flags the record or its collection as modified.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy

Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Backing field for Booker_ContactLK. Only that property's setter assigns it here, so it holds
  ''' whatever contact was last set. It may be Nothing, or belong to a different ID than Booker,
  ''' until a new value is set.
  ''' </summary>
  Private m_Booker_ContactLK As LKContactViewModel

#Region " Data Tables "

#Region " Data Contracts "

#End Region

#End Region

#Region " Public Properties "

  ''' <summary>
  ''' The attribute names tblContact as the table even though the value is read from the debtor
  ''' lookup. The column name BlockAllCommunication matches the lookup property read below.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
    Get
      ' In design mode no lookup is touched and False is the placeholder, so the property works
      ' without any loaded data.
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' Debtor_DebtorLK?.BlockAllCommunication is a nullable Boolean. If(..., False) turns a
        ' missing lookup into False, so this property never returns Nothing.
        Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Label text for the flag: a user-defined description wins, otherwise the shared text for the
  ''' key BlockAllCommunication with its English default.
  ''' </summary>
  Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
    Get
      Dim labelText As String = ""
      ' The user lookup key is the full property name (Debtor_BlockAllCommunication), while the
      ' fallback key drops the Debtor_ prefix. Renaming the property therefore changes which user
      ' label is found.
      If Not UserGetLabelDsc("Debtor_BlockAllCommunication", labelText) Then labelText = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Maps the visibility setting for this field to a Boolean: Hidden gives False and Visible gives
  ''' True.
  ''' </summary>
  Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
    Get
      ' UserCodeCheckVisibility is called with the name of the value property, not of this
      ' _Visible property, so the key must stay in step with the value property's name.
      Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        ' For this Boolean field, Auto shows it in every view mode because both paths return True.
        ' The text fields further down instead hide empty values in View mode.
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        ' Any value other than the three handled ones hides the field, so an unhandled enum member
        ' results in False here.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as the flag above, but the attribute names tblDebtor as the table.
  ''' </summary>
  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A Nothing lookup and a Nothing Archive value both give False.
        Return If(Debtor_DebtorLK?.Archive, False)
      End If
    End Get
  End Property

  ''' <summary>
  ''' The fallback key and its default text are both Archive; a user label stored under
  ''' Debtor_Archive overrides them.
  ''' </summary>
  Public ReadOnly Property Debtor_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Debtor_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Auto shows the archive flag whether it is set or not, since the Boolean has no empty state to
  ''' test.
  ''' </summary>
  Public ReadOnly Property Debtor_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Links the Booker ID to its contact lookup. The getter's Return reads only the cached field,
  ''' while the setter writes both the field and, when they differ, the ID.
  ''' </summary>
  Public Property Booker_ContactLK As LKContactViewModel
    Get
      ' The ID comparison runs only when Booker is a real ID. With Guid.Empty the getter goes
      ' straight to returning the field, which is not cleared here and may still hold an earlier
      ' contact.
      If Booker <> Guid.Empty Then
        If m_Booker_ContactLK Is Nothing OrElse m_Booker_ContactLK.ID <> Booker Then
          Task.Run(Async Function()
                   End Function)
        End If
      End If
      ' The field is returned even when it is Nothing or its ID differs from Booker. Callers and
      ' every dependent Booker_ property below must therefore handle a Nothing contact.
      Return m_Booker_ContactLK
    End Get
    Set(value As LKContactViewModel)
      ' The field is stored before the comparison. Assigning Nothing clears the cached contact but
      ' leaves Booker and both Modified flags untouched.
      m_Booker_ContactLK = value
      ' Only a non-null contact whose ID differs from Booker changes state. Assigning a contact
      ' whose ID already equals Booker just rewrites the field, so repeated sets of the same
      ' contact do not mark anything modified.
      If m_Booker_ContactLK IsNot Nothing AndAlso Booker <> m_Booker_ContactLK.ID Then
        Booker = m_Booker_ContactLK.ID
        ' When Attached is true, the parent collection's Modified flag is set instead of the
        ' record's own; otherwise the record flags itself.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' The display name has no attribute, label or visibility companion. Its value is read the same
  ''' way as the fields below.
  ''' </summary>
  Public ReadOnly Property Booker_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns the fixed text (DisplayName) and never reads the contact.
        Return "(DisplayName)"
      Else
        ' Nothing when no contact is cached.
        Return Booker_ContactLK?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Each Booker_ text property below follows this shape: a parenthesised placeholder in design
  ''' mode, otherwise the matching contact property read through ?., which yields Nothing when
  ''' Booker_ContactLK is Nothing. The attribute's MaxLength is 100 here and differs per field.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property Booker_ContactName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ContactName Value)"
      Else
        Return Booker_ContactLK?.ContactName
      End If
    End Get
  End Property

  ''' <summary>
  ''' The user label key is Booker_ContactName; the fallback key is ContactName with the default
  ''' text Contact Name.
  ''' </summary>
  Public ReadOnly Property Booker_ContactName_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_ContactName", labelText) Then labelText = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Unlike the Boolean fields above, text fields add an emptiness test to the Auto case.
  ''' </summary>
  Public ReadOnly Property Booker_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' In View mode an empty name hides the field; in any other view mode, Auto shows it
          ' whatever its content.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string = treats Nothing as equal to "", so a missing contact hides the field just
            ' as an empty name does. Example: no contact cached, ViewMode View, setting Auto, so
            ' Booker_ContactName is Nothing, the test is True and the result is False.
            If Booker_ContactName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean field with tblContact as its table and no MaxLength.
  ''' </summary>
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Booker_Individual As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing contact gives False, and Auto still shows that value, because the Individual
        ' visibility test has no empty check.
        Return If(Booker_ContactLK?.Individual, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Individual_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_Individual", labelText) Then labelText = EnsembleViewModel.GetTextString("Individual", "Individual")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Like the debtor flags, Auto shows Individual in every view mode.
  ''' </summary>
  Public ReadOnly Property Booker_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' Both the View-mode branch and the fall-through return True, so ViewMode has no effect
          ' on this result.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 10 is the shortest text limit in this file, shared only with PostCode.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property Booker_Title As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Title Value)"
      Else
        Return Booker_ContactLK?.Title
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Title_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_Title", labelText) Then labelText = EnsembleViewModel.GetTextString("Title", "Title")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Reading Booker_Title here runs its getter again, design-mode check included. In
            ' design mode the placeholder (Title Value) is non-empty, so the field stays visible.
            If Booker_Title = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' FirstName, MiddleName and LastName share MaxLength 30.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property Booker_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        Return Booker_ContactLK?.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_FirstName_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_FirstName", labelText) Then labelText = EnsembleViewModel.GetTextString("FirstName", "First Name")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Uses the same Hidden/Visible/Auto mapping as Booker_ContactName_Visible; only the key and the
  ''' value tested for emptiness differ.
  ''' </summary>
  Public ReadOnly Property Booker_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_FirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The placeholder in design mode is (MiddleName Value); at run time the value is Nothing when
  ''' there is no contact.
  ''' </summary>
  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property Booker_MiddleName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MiddleName Value)"
      Else
        Return Booker_ContactLK?.MiddleName
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_MiddleName_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_MiddleName", labelText) Then labelText = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_MiddleName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_MiddleName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Every name part reads through Booker_ContactLK and so from whatever contact the backing field
  ''' holds at the moment of the read.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property Booker_LastName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        Return Booker_ContactLK?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_LastName_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_LastName", labelText) Then labelText = EnsembleViewModel.GetTextString("LastName", "Last Name")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_LastName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' KnownAs allows 100 characters, more than any separate name part.
  ''' </summary>
  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property Booker_KnownAs As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(KnownAs Value)"
      Else
        Return Booker_ContactLK?.KnownAs
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_KnownAs_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_KnownAs", labelText) Then labelText = EnsembleViewModel.GetTextString("KnownAs", "Known As")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_KnownAs")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_KnownAs = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Email and WorkEmail are separate contact properties, each with MaxLength 100 and its own
  ''' visibility key.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Booker_Email As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      Else
        Return Booker_ContactLK?.Email
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Email_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_Email", labelText) Then labelText = EnsembleViewModel.GetTextString("Email", "Email")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_Email = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The label falls back to the key WorkEmail with the default text Work Email when no user
  ''' description exists under Booker_WorkEmail.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property Booker_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(WorkEmail Value)"
      Else
        Return Booker_ContactLK?.WorkEmail
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_WorkEmail_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_WorkEmail", labelText) Then labelText = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_WorkEmail = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' WebSiteURL has the largest limit in this file, 256 characters.
  ''' </summary>
  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public ReadOnly Property Booker_WebSiteURL As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(WebSiteURL Value)"
      Else
        Return Booker_ContactLK?.WebSiteURL
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_WebSiteURL_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_WebSiteURL", labelText) Then labelText = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_WebSiteURL")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_WebSiteURL = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The phone fields LandLine1, LandLine2, Mobile1 and Mobile2 each allow 20 characters.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Booker_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LandLine1 Value)"
      Else
        Return Booker_ContactLK?.LandLine1
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine1_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_LandLine1", labelText) Then labelText = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Under Auto, an empty land line is hidden in View mode. A Hidden or Visible setting
            ' decides the result before this test is reached, regardless of content.
            If Booker_LandLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property Booker_LandLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LandLine2 Value)"
      Else
        Return Booker_ContactLK?.LandLine2
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine2_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_LandLine2", labelText) Then labelText = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LandLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_LandLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Booker_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      Else
        Return Booker_ContactLK?.Mobile1
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile1_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_Mobile1", labelText) Then labelText = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_Mobile1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Mobile2 mirrors Mobile1, with its own label key Booker_Mobile2 and fallback text Mobile 2.
  ''' </summary>
  <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
  Public ReadOnly Property Booker_Mobile2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile2 Value)"
      Else
        Return Booker_ContactLK?.Mobile2
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile2_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_Mobile2", labelText) Then labelText = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Mobile2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_Mobile2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' AddressLine1, AddressLine2, Town and County each allow 50 characters.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Booker_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine1 Value)"
      Else
        Return Booker_ContactLK?.AddressLine1
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine1_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_AddressLine1", labelText) Then labelText = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Each address line is tested on its own, so AddressLine2 can be hidden in View mode while a
  ''' filled AddressLine1 stays visible.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Booker_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        Return Booker_ContactLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine2_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_AddressLine2", labelText) Then labelText = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Booker_Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        Return Booker_ContactLK?.Town
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Town_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_Town", labelText) Then labelText = EnsembleViewModel.GetTextString("Town", "Town")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_Town = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Booker_County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        Return Booker_ContactLK?.County
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_County_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_County", labelText) Then labelText = EnsembleViewModel.GetTextString("County", "County")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Booker_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_County = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PostCode is the last contact field exposed here, with a limit of 10 characters.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Booker_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        Return Booker_ContactLK?.PostCode
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_PostCode_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Booker_PostCode", labelText) Then labelText = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Example trace: with setting Auto and ViewMode View, a PostCode of "" gives False. The same
  ''' contact in any other view mode gives True, and setting Hidden gives False whatever the value.
  ''' </summary>
  Public ReadOnly Property Booker_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_PostCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "Constructors"

  ' *** Others defined in partial class *** 

#End Region

#Region "Methods"

  ' *** Others defined in partial class *** 

#End Region

End Class
