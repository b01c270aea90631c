' Exposes read-only, display-ready tuition applicant details on the invite view model: six term
' invoice line IDs, pupil class, year, gender and date of birth, and remission, subsidy and
' activity plan details. Each field has a value getter that reads the matching member of
' TuitionApplicant_TuitionApplicantLK, or returns a fixed placeholder when
' Bootstrapper.IsDesignMode is set. Each field also has _Label and _Visible getters, and the date
' and two numeric fields add a _Formatted getter. These first ask a base-class hook
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and use built-in rules only
' when the hook does not decide. Visibility calls the value getter, so it follows whatever record
' the lookup currently holds.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel
  Inherits ListModifyItemBaseViewModel


  ''' <summary>
  ''' Decides whether the progressed-notification field is shown. Every _Visible getter below
  ''' repeats this same three-way pattern, so a change to the rule has to be made in each one. A
  ''' hook answer of Hide or Show wins outright, and only Notspecified falls through to the built-in
  ''' rule.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ProgressedNotification_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ProgressedNotification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' With no hook decision, Update mode shows the field only when it holds a value, and every
        ' other ViewMode shows it unconditionally. For example, Update mode with
        ' TuitionApplicant_ProgressedNotification = Nothing returns False, while the same Nothing
        ' in any other mode returns True.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_ProgressedNotification Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Any CheckVisibilityEnum value other than the three handled above hides the field rather
        ' than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' The attribute pairs this property with table tblTuitionApplicant and column
  ''' Term1InvoiceLineID. The Term2 to Term6 properties below have the identical shape, each with
  ''' its own column.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID As Guid?
    Get
      ' In design mode the getter returns a fixed parsed Guid and never touches the lookup object.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The null-conditional ?. yields Nothing when TuitionApplicant_TuitionApplicantLK is
        ' Nothing, so a missing lookup reads as no value instead of throwing. The matching
        ' _Visible getter then hides the field in Update mode.
        Return Me.TuitionApplicant_TuitionApplicantLK?.Term1InvoiceLineID
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Label As String
    Get
      ' The result string starts empty and is handed to the hook, and a True return from
      ' UserGetLabelDsc makes result the label.
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_Term1InvoiceLineID", result) = False Then
        ' When the hook declines, XperiosLanguage supplies the label from the key
        ' Term1InvoiceLineID together with the built-in text "Term 1 Invoice Line ID".
        Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Visible As Boolean
    Get
      ' The key passed to the hook is the property name written as a string literal, so renaming
      ' the property leaves the hook key unchanged unless the literal is edited too.
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term1InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' For Guid? fields the emptiness test is Is Nothing, so any Guid the getter returns,
            ' including the design-mode placeholder, counts as present and keeps the field
            ' visible.
            If Me.TuitionApplicant_Term1InvoiceLineID Is Nothing Then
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
  ''' Same shape as Term1, reading Term2InvoiceLineID from the lookup.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.Term2InvoiceLineID
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      ' The language key is the bare column name, not the property name used for the hook. The two
      ' keys therefore differ, for example "Term2InvoiceLineID" versus
      ' "TuitionApplicant_Term2InvoiceLineID".
      If Me.UserGetLabelDsc("TuitionApplicant_Term2InvoiceLineID", result) = False Then
        Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term2InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The empty test calls TuitionApplicant_Term2InvoiceLineID, so in Update mode each
          ' visibility check reads the lookup again rather than a cached value.
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_Term2InvoiceLineID Is Nothing Then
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
  ''' Term3 follows the Term1 pattern: a design-mode placeholder, otherwise the lookup's
  ''' Term3InvoiceLineID or Nothing.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.Term3InvoiceLineID
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_Term3InvoiceLineID", result) = False Then
        Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term3InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Update mode with no Term3 line ID on the lookup hides the field, and any other
          ' ViewMode shows it.
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_Term3InvoiceLineID Is Nothing Then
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
  ''' Term4 follows the same pattern, reading Term4InvoiceLineID.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.Term4InvoiceLineID
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_Term4InvoiceLineID", result) = False Then
        Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term4InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_Term4InvoiceLineID Is Nothing Then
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
  ''' Term5 follows the same pattern, reading Term5InvoiceLineID.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.Term5InvoiceLineID
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_Term5InvoiceLineID", result) = False Then
        Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term5InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_Term5InvoiceLineID Is Nothing Then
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
  ''' Term6 is the last of the six term line IDs and reads Term6InvoiceLineID.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.Term6InvoiceLineID
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_Term6InvoiceLineID", result) = False Then
        Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term6InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_Term6InvoiceLineID Is Nothing Then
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
  ''' A string field whose attribute gives MaxLength 20. The getter only reads the lookup and does
  ''' not enforce that length.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
  Public ReadOnly Property TuitionApplicant_PupilSchoolClass As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-mode placeholder is a fixed, non-empty string, so the Update-mode visibility
        ' rule shows it.
        Return "(PupilSchoolClass Value)"
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.PupilSchoolClass
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_PupilSchoolClass", result) = False Then
        Return XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_PupilSchoolClass")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' VB's = operator treats Nothing as equal to "". As a result, both a missing lookup
            ' and an empty class hide the field in Update mode, and no separate Nothing check is
            ' needed.
            If Me.TuitionApplicant_PupilSchoolClass = "" Then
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
  ''' Gender is typed Guid? rather than text, so this getter returns an identifier and the view gets
  ''' no readable description from it here.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Gender")>
  Public ReadOnly Property TuitionApplicant_Gender As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.Gender
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Gender_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_Gender", result) = False Then
        Return XperiosLanguage.GetLanguageString("Gender", "Gender")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_Gender_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Gender")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' Gender uses the Guid? emptiness test (Is Nothing), unlike the neighbouring string
            ' fields, which compare against "".
            If Me.TuitionApplicant_Gender Is Nothing Then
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
  ''' Same string pattern as PupilSchoolClass, with MaxLength 10 on the attribute.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
  Public ReadOnly Property TuitionApplicant_PupilSchoolYear As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilSchoolYear Value)"
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.PupilSchoolYear
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_PupilSchoolYear", result) = False Then
        Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_PupilSchoolYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' Nothing and "" both hide the school year in Update mode, for the same VB
            ' string-comparison reason as the class field.
            If Me.TuitionApplicant_PupilSchoolYear = "" Then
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


  <VSEditor("tblTuitionApplicant", "PupilDOB")>
  Public ReadOnly Property TuitionApplicant_PupilDOB As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        ' CDate parses this literal by the current culture's date rules to give a design-time date
        ' of 1 January 2000.
        Return CDate("01-Jan-2000")
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.PupilDOB
      End If
    End Get
  End Property

  ''' <summary>
  ''' Produces the display text for the date of birth. A hook answer comes first, then a built-in
  ''' short date format, and otherwise an empty string.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_PupilDOB_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TuitionApplicant_PupilDOB", result) = False Then
        ' The built-in format is applied only when a date exists, so a missing date never reaches
        ' String.Format.
        If Not (Me.TuitionApplicant_PupilDOB Is Nothing) Then
          ' The format uses CurrentUICulture for month names. For example, 5 March 2014 under an
          ' English UI culture gives "05-Mar-14", and the two-digit year means 1914 and 2014 look
          ' alike.
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_PupilDOB)
        End If
      End If
      ' This line is reached either when the hook supplied the text or when the date is Nothing.
      ' In the second case result holds whatever the hook call left in it, which starts as an
      ' empty string.
      Return result
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_PupilDOB_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_PupilDOB", result) = False Then
        Return XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_PupilDOB_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_PupilDOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' Date? uses Is Nothing as its emptiness test, so any actual date, however early,
            ' keeps the field visible in Update mode.
            If Me.TuitionApplicant_PupilDOB Is Nothing Then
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
  ''' The attribute names tblRemission, not tblTuitionApplicant, yet the value is still read from
  ''' the applicant lookup object like every other field here.
  ''' </summary>
  <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
  Public ReadOnly Property TuitionApplicant_RemissionDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(RemissionDsc Value)"
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.RemissionDsc
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_RemissionDsc_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_RemissionDsc", result) = False Then
        ' The built-in label "Remission" drops the "Dsc" suffix that the key and column carry.
        Return XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_RemissionDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_RemissionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_RemissionDsc = "" Then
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
  ''' The attribute gives MaxLength 1, so this field holds a single-character code, returned exactly
  ''' as the lookup stores it.
  ''' </summary>
  <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
  Public ReadOnly Property TuitionApplicant_RemissionType As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(RemissionType Value)"
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.RemissionType
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_RemissionType_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_RemissionType", result) = False Then
        Return XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_RemissionType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_RemissionType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_RemissionType = "" Then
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
  ''' A Single? value whose placeholder in design mode is CSng(1).
  ''' </summary>
  <VSEditor("tblRemission", "RemissionValue")>
  Public ReadOnly Property TuitionApplicant_RemissionValue As Single?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CSng(1)
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.RemissionValue
      End If
    End Get
  End Property

  ''' <summary>
  ''' The hook can override the text. Without it, the number is formatted with no format string.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_RemissionValue_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TuitionApplicant_RemissionValue", result) = False Then
        ' String.Format("{0}", value) renders Nothing as an empty string. A value is formatted
        ' with CurrentCulture, unlike the date, which uses CurrentUICulture, so 12.5 shows as
        ' "12.5" or "12,5" depending on the culture's decimal separator.
        Return String.Format("{0}", Me.TuitionApplicant_RemissionValue)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_RemissionValue_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_RemissionValue", result) = False Then
        Return XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_RemissionValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_RemissionValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' Comparing a Single? with 0 gives Nothing when the value is Nothing, and If treats
            ' that as False. Traced in Update mode: 0 hides the field, while Nothing or 15 both
            ' show it.
            If Me.TuitionApplicant_RemissionValue = 0 Then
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
  ''' Subsidy fields mirror the remission fields one for one. The attribute names tblSubsidy, while
  ''' the values still come from the applicant lookup.
  ''' </summary>
  <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
  Public ReadOnly Property TuitionApplicant_SubsidyDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubsidyDsc Value)"
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.SubsidyDsc
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_SubsidyDsc_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_SubsidyDsc", result) = False Then
        Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_SubsidyDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_SubsidyDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' An empty or missing subsidy description hides the field in Update mode, since
            ' Nothing = "" is True.
            If Me.TuitionApplicant_SubsidyDsc = "" Then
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
  ''' This single-character code has MaxLength 1, like RemissionType.
  ''' </summary>
  <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
  Public ReadOnly Property TuitionApplicant_SubsidyType As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubsidyType Value)"
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.SubsidyType
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_SubsidyType_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_SubsidyType", result) = False Then
        Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_SubsidyType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_SubsidyType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            If Me.TuitionApplicant_SubsidyType = "" Then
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


  <VSEditor("tblSubsidy", "SubsidyValue")>
  Public ReadOnly Property TuitionApplicant_SubsidyValue As Single?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The integer literal 1 widens implicitly to Single?, which Option Strict allows, so this
        ' placeholder equals RemissionValue's CSng(1).
        Return 1
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.SubsidyValue
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_SubsidyValue_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TuitionApplicant_SubsidyValue", result) = False Then
        ' A missing subsidy value formats to an empty string, and a present one uses the current
        ' culture's default number format.
        Return String.Format("{0}", Me.TuitionApplicant_SubsidyValue)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_SubsidyValue_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_SubsidyValue", result) = False Then
        Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_SubsidyValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_SubsidyValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' A zero subsidy hides the field in Update mode, but a missing one (Nothing) shows it,
            ' because the nullable comparison yields Nothing and If takes the Else branch.
            If Me.TuitionApplicant_SubsidyValue = 0 Then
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
  ''' A string field from tblActivityPlan with MaxLength 100, read through the applicant lookup like
  ''' the rest.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
  Public ReadOnly Property TuitionApplicant_ActivityPlanDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityPlanDsc Value)"
      Else
        Return Me.TuitionApplicant_TuitionApplicantLK?.ActivityPlanDsc
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TuitionApplicant_ActivityPlanDsc", result) = False Then
        ' The built-in label "Activity Plan" drops the "Dsc" suffix of the key and column.
        Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
      Else
        Return result
      End If
    End Get
  End Property


  Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModelMode.Update Then
            ' The last field follows the same rule: in Update mode a missing or empty activity
            ' plan description hides the field, and any other ViewMode shows it.
            If Me.TuitionApplicant_ActivityPlanDsc = "" Then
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


End Class
