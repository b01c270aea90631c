Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class AuditionApplicantViewModel

#Region "Booker"
#Region "Partners"

#Region "Booker"

  ''' <summary>
  ''' Returns the underlying value of Booker_AnonymisedDate property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Nullable(Of Date) value</returns>
  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property Booker_AnonymisedDate As Date?
    Get
      ' Design-time placeholder, so designers show a sample date without a loaded contact. The
      ' text is converted to a Date on return.
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      ' Nothing when no booker contact is loaded.
      Return Booker_ContactLK?.AnonymisedDate
    End Get
  End Property


  ''' <summary>
  ''' Returns the value of Booker_AnonymisedDate property in the BookerLK Model object formatted according to values of the FormatString and FormatStringNull attributes.
  ''' </summary>
  ''' <returns>String formatted according to FormatString and FormatStringNull attributes</returns>
  Public ReadOnly Property Booker_AnonymisedDate_Formatted As String
    Get
      ' Starts empty so that a Nothing date below returns empty text rather than a formatted
      ' default.
      Dim formatted As String = ""
      ' A user-code formatted value takes precedence and is returned as is, even when the date
      ' is Nothing.
      If UserGetFormattedValue("Booker_AnonymisedDate", formatted) Then Return formatted
      If Booker_AnonymisedDate Is Nothing Then Return formatted
      ' dd-MMM-yy gives a two-digit day, the month abbreviation of the current UI culture and a
      ' two-digit year, joined by hyphens. The month text therefore changes with the UI
      ' language.
      Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_AnonymisedDate)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_AnonymisedDate property.
  ''' </summary>
  Public ReadOnly Property Booker_AnonymisedDate_Label As String
    Get
      Dim dsclbl As String = ""
      ' A user-code label, keyed by the full property name, replaces the localized one.
      If UserGetLabelDsc("Booker_AnonymisedDate", dsclbl) Then Return dsclbl
      ' Looked up by the shared key AnonymisedDate, not by the Booker_ prefixed name used for
      ' the override.
      Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_AnonymisedDate property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_AnonymisedDate_Visible As Boolean
    Get
      ' An explicit Hide or Show from user code wins over the view-mode default. Only
      ' Notspecified falls through to the default, and any other value hides the field.
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_AnonymisedDate")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          ' View mode hides a missing date so read-only screens show no blank row. Other modes
          ' keep the field visible so a value can be entered.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_AnonymisedDate Is Nothing Then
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
  ''' Returns the underlying value of Booker_UserArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "UserArchive")>
  Public ReadOnly Property Booker_UserArchive As Boolean
    Get
      ' Design mode returns a fixed False so the designer never reads the contact.
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.UserArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_UserArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_UserArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_UserArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_UserArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_UserArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_UserArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          ' A flag has no empty state. Unlike the text, number and area fields, it stays visible
          ' in every view mode, View included, even when False.
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_DebtorArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "DebtorArchive")>
  Public ReadOnly Property Booker_DebtorArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.DebtorArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_DebtorArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_DebtorArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_DebtorArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_DebtorArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_DebtorArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_DebtorArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_SchoolArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "SchoolArchive")>
  Public ReadOnly Property Booker_SchoolArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.SchoolArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_SchoolArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_SchoolArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_SchoolArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_SchoolArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_SchoolArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_SchoolArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_CentreArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "CentreArchive")>
  Public ReadOnly Property Booker_CentreArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.CentreArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_CentreArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_CentreArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_CentreArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_CentreArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_CentreArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_CentreArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_TeacherArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "TeacherArchive")>
  Public ReadOnly Property Booker_TeacherArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.TeacherArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_TeacherArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_TeacherArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_TeacherArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_TeacherArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_TeacherArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_TeacherArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_BookerArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "BookerArchive")>
  Public ReadOnly Property Booker_BookerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.BookerArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_BookerArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_BookerArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_BookerArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_BookerArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_BookerArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_BookerArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_PupilArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "PupilArchive")>
  Public ReadOnly Property Booker_PupilArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.PupilArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_PupilArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_PupilArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_PupilArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_PupilArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_PupilArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_PupilArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_RepairerArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "RepairerArchive")>
  Public ReadOnly Property Booker_RepairerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.RepairerArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_RepairerArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_RepairerArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_RepairerArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_RepairerArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_RepairerArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_RepairerArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_CustomerArchive property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Boolean value</returns>
  <VSEditor("", "CustomerArchive")>
  Public ReadOnly Property Booker_CustomerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return If(Booker_ContactLK?.CustomerArchive, False)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_CustomerArchive property.
  ''' </summary>
  Public ReadOnly Property Booker_CustomerArchive_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_CustomerArchive", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_CustomerArchive property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_CustomerArchive_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_CustomerArchive")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the underlying value of Booker_AccountNo property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>String value</returns>
  <VSEditor("", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property Booker_AccountNo As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
      ' Nothing when no booker contact is loaded. The visibility check treats that the same as a
      ' blank number.
      Return Booker_ContactLK?.AccountNo
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_AccountNo property.
  ''' </summary>
  Public ReadOnly Property Booker_AccountNo_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_AccountNo", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_AccountNo property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_AccountNo_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_AccountNo")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB compares a Nothing string as equal to "", so a missing contact and a blank
            ' account number both hide the field in View mode.
            If Booker_AccountNo = "" Then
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
  ''' Returns the underlying value of Booker_CustomerNo property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Integer value</returns>
  <VSEditor("", "CustomerNo")>
  Public ReadOnly Property Booker_CustomerNo As Integer
    Get
      ' The non-zero placeholder is not treated as unset by the View-mode visibility check.
      If Bootstrapper.IsDesignMode Then Return 1
      Return If(Booker_ContactLK?.CustomerNo, 0)
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_CustomerNo property.
  ''' </summary>
  Public ReadOnly Property Booker_CustomerNo_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_CustomerNo", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_CustomerNo property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_CustomerNo_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_CustomerNo")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Zero counts as no customer number. In View mode an unset number is hidden rather
            ' than shown as 0.
            If Booker_CustomerNo = 0 Then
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
  ''' Returns the underlying value of Booker_SchoolArea property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Nullable(Of Guid) value</returns>
  <VSEditor("tblSchool", "SchoolArea")>
  Public ReadOnly Property Booker_SchoolArea As Guid?
    Get
      ' The design-time placeholder is a value rather than Nothing, so the area counts as set
      ' for visibility.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Booker_ContactLK?.SchoolArea
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_SchoolArea property.
  ''' </summary>
  Public ReadOnly Property Booker_SchoolArea_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_SchoolArea", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_SchoolArea property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_SchoolArea_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_SchoolArea")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Only Nothing hides the area; any Guid value counts as set.
            If Booker_SchoolArea Is Nothing Then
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
  ''' Returns the underlying value of Booker_CentreArea property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Nullable(Of Guid) value</returns>
  <VSEditor("tblSchool", "CentreArea")>
  Public ReadOnly Property Booker_CentreArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Booker_ContactLK?.CentreArea
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_CentreArea property.
  ''' </summary>
  Public ReadOnly Property Booker_CentreArea_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_CentreArea", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_CentreArea property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_CentreArea_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_CentreArea")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_CentreArea Is Nothing Then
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
  ''' Returns the underlying value of Booker_TeacherArea property in the BookerLK Model object.
  ''' </summary>
  ''' <returns>Nullable(Of Guid) value</returns>
  <VSEditor("tblSchool", "TeacherArea")>
  Public ReadOnly Property Booker_TeacherArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Booker_ContactLK?.TeacherArea
    End Get
  End Property

  ''' <summary>
  ''' Return the Label string for the Booker_TeacherArea property.
  ''' </summary>
  Public ReadOnly Property Booker_TeacherArea_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Booker_TeacherArea", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
    End Get
  End Property

  ''' <summary>
  ''' Determines whether the Booker_TeacherArea property is visible in the current viewmode.
  ''' </summary>
  ''' <remarks>Implements the VSEditor framework, reacting to any CheckVisibility specifications on  the attribute.</remarks>
  Public ReadOnly Property Booker_TeacherArea_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Booker_TeacherArea")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_TeacherArea Is Nothing Then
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


#End Region 'Booker

#Region "Debtor"

  ''' <summary>
  ''' Loads the debtor only when none is loaded or the loaded one belongs to a different key.
  ''' Await this before reading the Debtor_ properties, which return Nothing while no debtor is
  ''' loaded.
  ''' </summary>
  Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
    ' AndAlso stops the ID being read when no debtor is loaded. A loaded debtor whose ID no
    ' longer matches Debtor counts as stale and is loaded again, so a change of debtor is picked
    ' up on the next call. The lookup is read from its field: the property's getter starts this
    ' method.
    If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso Me.m_Debtor_DebtorLK.ID = Me.Debtor Then Return
    Await LoadPupilDebtorAsync()
  End Function

  ''' <summary>
  ''' Reads the debtor behind Debtor into the lookup; a failed read is shown and leaves the lookup
  ''' as it was.
  ''' </summary>
  Private Async Function LoadPupilDebtorAsync() As Task
    Dim Reply As ServerLKModelReplyContext(Of LKDebtorModel) = Await New DebtorProxy(Me.UseMaster, False).DebtorLookupItemAsync(CType(Me.Debtor, Guid))
    If Not Reply.Success Then
      DisplayErrorMessage("Lookup Debtor", Reply.ErrorContext, Nothing)
    Else
      Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = Reply.Model}
      RaisePropertyChanged("Debtor_DebtorLK")
      RaisePropertyChanged("Debtor_DisplayName")
      Me.LookupPopulated("Debtor_DebtorLK")
    End If
  End Function

  ''' <summary>
  ''' Returns the value of Debtor_DebtorLK.AccountNo supporting UserCode overrides.
  ''' </summary>
  <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property Debtor_AccountNo As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
      ' Nothing until a debtor is loaded. These properties never load it themselves, so callers
      ' that need a value must await EnsureDebtor_DebtorLKLoadedAsync first.
      Return Debtor_DebtorLK?.AccountNo
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Debtor_AccountNo", dsclbl) Then Return dsclbl
      ' Shares the AccountNo language key with Booker_AccountNo, so one translation serves both
      ' labels. User-code overrides stay separate because they are keyed by property name.
      Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_AccountNo")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank account number hides the field in View mode. So does an unloaded debtor,
            ' because the value is then Nothing.
            If Debtor_AccountNo = "" Then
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
  ''' Returns the value of Debtor_DebtorLK.DebtorStatus supporting UserCode overrides.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
  Public ReadOnly Property Debtor_DebtorStatus As String
    Get
      ' The placeholder code maps to Closed in the formatted text.
      If Bootstrapper.IsDesignMode Then Return "C"
      Return Debtor_DebtorLK?.DebtorStatus
    End Get
  End Property

  ''' <summary>
  ''' Turns the one-character status code into display text: C is Closed, H is Held, N is Normal.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
    Get
      Dim formatted As String = ""
      ' A user-code value is returned before the code mapping is applied, so it can replace any
      ' of the three texts.
      If UserGetFormattedValue("Debtor_DebtorStatus", formatted) Then Return formatted
      ' Nothing gives empty text, the same as an unrecognised code.
      If Debtor_DebtorStatus Is Nothing Then Return ""
      Select Case Debtor_DebtorStatus
        Case "C"
          Return "Closed"
        Case "H"
          Return "Held"
        Case "N"
          Return "Normal"
        ' An unrecognised code shows as empty text, not as the raw code.
        Case Else
          Return ""
      End Select
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Label As String
    Get
      Dim dsclbl As String = ""
      If UserGetLabelDsc("Debtor_DebtorStatus", dsclbl) Then Return dsclbl
      Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" compare equal in VB, so a missing debtor and a blank status both
            ' hide the field in View mode.
            If Debtor_DebtorStatus = "" Then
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
  ''' Visibility of the single Closed choice, separate from the status field itself. With no
  ''' user-code setting it is shown in every view mode, whatever the current status.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the Held choice. Like Closed, it is shown unless user code hides it.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the Normal choice. Like Closed, it is shown unless user code hides it.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
    Get
      Dim visEnum As CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
      Select Case visEnum
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property







#End Region 'Debtor

#End Region 'Partners

#End Region 'Booker

End Class 'AuditionApplicantViewModel
