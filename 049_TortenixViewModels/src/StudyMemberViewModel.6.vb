' Supplies read-only, display-ready fields about the pupil linked to a study member, so a view can
' show the pupil's care, contact, consent, nationality, ethnicity, birth date, gender, name and
' address beside the activity. Each value is read through PupilID_PupilLK with a null-conditional
' access, so a missing lookup gives Nothing or False and never throws. Each field also has a label
' getter and a visibility getter, and coded fields have a formatted getter. Each of these first
' asks a User* hook for an override and uses the generated default only when the hook declines. In
' design mode the value getters skip the lookup and return fixed placeholders.
Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class StudyMemberViewModel
  Inherits PupilActivityViewModel
  Implements ITaskPanelViewModel

#Region " Child Relationships "
#End Region 'Child Relationships

#Region " Generated Code -- do not modify (Class Variables) "
#End Region 'Generated Code -- do not modify (Class Variables)

#Region " Class Constructor "
#End Region 'Class Constructor

#Region " Class Properties "

#Region " Generated Code -- do not modify (Class Properties) "

  ''' <summary>
  ''' The value tested here comes from the other parts of this class. In View mode a zero offset
  ''' hides the field, while Edit mode always shows it so the user can enter a value.
  ''' </summary>
  Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
    Get
      ' The hook chooses Hidden or Visible outright, or Auto, which hands the choice to the value
      ' check below.
      Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' Auto hides empty fields only when viewing; in any other view mode the field stays
          ' visible so it can be filled in.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_SchoolYearOffset = 0 Then Return False
            Return True
          End If
          Return True
        ' Any enum value other than the three handled hides the field, so a new visibility option
        ' defaults to hidden until it is handled here.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute records the source table and column and, where given, a maximum length (one
  ''' character here, matching the single-letter codes decoded below).
  ''' </summary>
  <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
  Public ReadOnly Property PupilID_BeenInCare As String
    Get
      ' In design mode the getter returns a fixed sample code so the designer has something to
      ' show, and the pupil lookup is not touched.
      If Bootstrapper.isDesignMode Then
        Return "N"
      Else
        ' If the pupil lookup is Nothing, the ?. operator yields Nothing rather than throwing, and
        ' callers below treat that as an empty value.
        Return PupilID_PupilLK?.BeenInCare
      End If
    End Get
  End Property

  ''' <summary>
  ''' Turns the stored one-letter code into display text, so "Y" becomes "Yes" and "P" becomes
  ''' "Prefer no to say".
  ''' </summary>
  Public ReadOnly Property PupilID_BeenInCare_Formatted As String
    Get
      Dim c As String = ""
      ' The hook returns True when it has filled c itself; only when it returns False is the
      ' built-in code mapping used.
      If Not Me.UserGetFormattedValue("PupilID_BeenInCare", c) Then
        ' A Nothing value is caught before the Select so that a missing pupil gives empty text.
        If PupilID_BeenInCare Is Nothing Then
          c = ""
        Else
          ' The match is case-sensitive, so a lower-case "y" falls through to Case Else and
          ' displays as empty.
          Select Case PupilID_BeenInCare
            Case "N"
              c = "No"
            Case "P"
              c = "Prefer no to say"
            Case "Y"
              c = "Yes"
            ' Codes not in the list display as blank rather than showing the raw code.
            Case Else
              c = ""
          End Select
        End If
      End If
      Return c
    End Get
  End Property

  ''' <summary>
  ''' Label text comes from the hook if it supplies one, otherwise from the shared text lookup with
  ''' a key and an English default.
  ''' </summary>
  Public ReadOnly Property PupilID_BeenInCare_Label As String
    Get
      Dim c As String = ""
      ' The first argument is the lookup key and the second is the default text handed to
      ' GetTextString alongside it.
      If Not UserGetLabelDsc("PupilID_BeenInCare", c) Then c = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, = treats a Nothing string as equal to "", so both a missing pupil
            ' and a blank code hide the field in View mode.
            If PupilID_BeenInCare = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Free-text field of up to 50 characters; unlike BeenInCare it has no formatted getter, so the
  ''' view shows the raw text.
  ''' </summary>
  <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
  Public ReadOnly Property PupilID_TimeInCare As String
    Get
      If Bootstrapper.isDesignMode Then
        ' The placeholder is the column name in brackets, so design-time layouts show which field
        ' each box is bound to.
        Return "(TimeInCare Value)"
      Else
        Return PupilID_PupilLK?.TimeInCare
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_TimeInCare_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_TimeInCare", c) Then c = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_TimeInCare = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Booleans carry no "empty" state, so this field has no formatted getter and its visibility
  ''' check below never hides it for lack of a value.
  ''' </summary>
  <VSEditor("tblPupil", "YoungCarer")>
  Public ReadOnly Property PupilID_YoungCarer As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing pupil makes the ?. result Nothing, and If() maps that to False, so the
        ' checkbox shows unticked rather than failing.
        Return If(PupilID_PupilLK?.YoungCarer, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_YoungCarer_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_YoungCarer", c) Then c = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' Both branches return True, so under Auto a Boolean field is shown in every view mode;
          ' only a Hidden result or an unknown enum value hides it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Contact1ID")>
  Public ReadOnly Property PupilID_Contact1ID As Guid?
    Get
      ' Nullable so that a pupil without a first contact can be told apart from one with a
      ' contact.
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        ' Design mode gets a parsed fixed GUID so the bound control has a value to show.
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nothing when either the pupil lookup or its Contact1ID is absent.
        c = PupilID_PupilLK?.Contact1ID
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1ID_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact1ID", c) Then c = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For nullable keys, emptiness means HasValue is False, so a pupil without a first
            ' contact hides this field when viewing.
            If Not PupilID_Contact1ID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Mirrors the first contact: same design-time value, same null handling and the same HasValue
  ''' test in its visibility getter.
  ''' </summary>
  <VSEditor("tblPupil", "Contact2ID")>
  Public ReadOnly Property PupilID_Contact2ID As Guid?
    Get
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        c = PupilID_PupilLK?.Contact2ID
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2ID_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact2ID", c) Then c = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PupilID_Contact2ID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Held as a GUID reference rather than text, so no formatted getter turns it into a description
  ''' in this file.
  ''' </summary>
  <VSEditor("tblPupil", "Contact1RelationshipType")>
  Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
    Get
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        c = PupilID_PupilLK?.Contact1RelationshipType
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", c) Then c = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An unset relationship type hides the field in View mode, as with the contact keys.
            If Not PupilID_Contact1RelationshipType.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Second-contact counterpart of the relationship type above, with identical null and design-mode
  ''' handling.
  ''' </summary>
  <VSEditor("tblPupil", "Contact2RelationshipType")>
  Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
    Get
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        c = PupilID_PupilLK?.Contact2RelationshipType
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", c) Then c = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PupilID_Contact2RelationshipType.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Free text up to 250 characters, read straight from the pupil record with no formatting.
  ''' </summary>
  <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
  Public ReadOnly Property PupilID_EducationEstablishment As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EducationEstablishment Value)"
      Else
        Return PupilID_PupilLK?.EducationEstablishment
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_EducationEstablishment_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_EducationEstablishment", c) Then c = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_EducationEstablishment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing or blank establishment hides the field when viewing.
            If PupilID_EducationEstablishment = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable date so that "never asked" stays distinct from any real date.
  ''' </summary>
  <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
    Get
      Dim c As Date?
      If Bootstrapper.isDesignMode Then
        ' CDate parses this literal using the current culture settings.
        c = CDate("01-Jan-2000")
      Else
        c = PupilID_PupilLK?.ContactShareInfoQuestionDate
      End If
      Return c
    End Get
  End Property

  ''' <summary>
  ''' Date fields get a formatted getter to render a short day-month-year form.
  ''' </summary>
  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
    Get
      Dim c As String = ""
      ' As with the coded fields, the hook can take over formatting entirely by returning True.
      If Not Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", c) Then
        ' The nullable value is formatted with the UI culture, so 5 March 2009 becomes "05-Mar-09"
        ' under an English UI culture, and month names follow the user's language. When the date
        ' is absent, c stays empty.
        If PupilID_ContactShareInfoQuestionDate.HasValue Then c = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", c) Then c = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PupilID_ContactShareInfoQuestionDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Consent flag for the first contact; a missing pupil reads as False, so the view shows consent
  ''' as not given.
  ''' </summary>
  <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
  Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", c) Then c = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' As with YoungCarer, Auto never hides a Boolean field.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Second-contact consent flag, handled the same way as the first.
  ''' </summary>
  <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
  Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", c) Then c = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Limited to three characters; the raw code is returned with no formatted description in this
  ''' file.
  ''' </summary>
  <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
  Public ReadOnly Property PupilID_NationalityCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(NationalityCode Value)"
      Else
        Return PupilID_PupilLK?.NationalityCode
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_NationalityCode_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_NationalityCode", c) Then c = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_NationalityCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing or blank code hides the field in View mode only.
            If PupilID_NationalityCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' GUID reference to the ethnic group; the User Code region below has an empty block with this
  ''' property's name.
  ''' </summary>
  <VSEditor("tblPupil", "EthnicGroup")>
  Public ReadOnly Property PupilID_EthnicGroup As Guid?
    Get
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        c = PupilID_PupilLK?.EthnicGroup
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_EthnicGroup_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_EthnicGroup", c) Then c = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_EthnicGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An unset group hides the field in View mode.
            If Not PupilID_EthnicGroup.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same nullable-date pattern as the consent question date, including the design-mode sample
  ''' date.
  ''' </summary>
  <VSEditor("tblPupil", "DOB")>
  Public ReadOnly Property PupilID_DOB As Date?
    Get
      Dim c As Date?
      If Bootstrapper.isDesignMode Then
        c = CDate("01-Jan-2000")
      Else
        c = PupilID_PupilLK?.DOB
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_DOB_Formatted As String
    Get
      Dim c As String = ""
      If Not Me.UserGetFormattedValue("PupilID_DOB", c) Then
        ' Formatted with the same "dd-MMM-yy" pattern, so a birth date of 14 July 2011 shows as
        ' "14-Jul-11" under an English UI culture.
        If PupilID_DOB.HasValue Then c = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_DOB_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_DOB", c) Then c = EnsembleViewModel.GetTextString("DOB", "DOB")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_DOB_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing birth date hides the field in View mode and leaves it visible for entry
            ' otherwise.
            If Not PupilID_DOB.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Single-character code column, decoded by the formatted getter below.
  ''' </summary>
  <VSEditor("tblPupil", "Gender", MaxLength:=1)>
  Public ReadOnly Property PupilID_Gender As String
    Get
      If Bootstrapper.isDesignMode Then
        ' Returns a code that the formatted getter maps, so design-time views show decoded text.
        Return "F"
      Else
        Return PupilID_PupilLK?.Gender
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Gender_Formatted As String
    Get
      Dim c As String = ""
      If Not Me.UserGetFormattedValue("PupilID_Gender", c) Then
        If PupilID_Gender Is Nothing Then
          c = ""
        Else
          ' Four codes are mapped, and matching is exact and case-sensitive.
          Select Case PupilID_Gender
            Case "F"
              c = "Female"
            Case "M"
              c = "Male"
            Case "R"
              c = "Rather no say"
            Case "T"
              c = "Trans Gender"
            ' Any other code, including lower case, displays as blank.
            Case Else
              c = ""
          End Select
        End If
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Gender_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Gender", c) Then c = EnsembleViewModel.GetTextString("Gender", "Gender")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Gender_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Gender")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_Gender = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute names tblContact as the source, but the value is still read through the pupil
  ''' lookup like the tblPupil fields.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property PupilID_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        ' Nothing when the pupil lookup is absent; the visibility getter treats that as blank.
        Return PupilID_PupilLK?.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_FirstName_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_FirstName", c) Then c = EnsembleViewModel.GetTextString("FirstName", "First Name")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_FirstName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_FirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' First address line, up to 50 characters, read through the same pupil lookup as the name.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine1 Value)"
      Else
        Return PupilID_PupilLK?.AddressLine1
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine1_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_AddressLine1", c) Then c = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing or blank first line hides the field when viewing; each address line is
            ' tested on its own.
            If PupilID_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Second address line; its visibility is judged independently, so a pupil with only one line
  ''' shows just that line in View mode.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        Return PupilID_PupilLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_AddressLine2", c) Then c = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank second line is hidden when viewing, even when the first line is shown.
            If PupilID_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Generated Code -- do not modify (Class Properties)

#Region " User Code (General) "

#Region " PupilID_EthnicGroup "
#End Region

#End Region 'User Code (General)

#Region " User Code (Temporary Override) "
#End Region

#End Region 'Class Properties


#Region " Generated Code -- do not modify (Class Methods) "
#End Region 'Generated Code -- do not modify (Class Methods)

#Region " Summary Lists-- do not modify "
#End Region 'Summary Lists-- do not modify


#Region " User Code (General) "
#End Region

End Class
