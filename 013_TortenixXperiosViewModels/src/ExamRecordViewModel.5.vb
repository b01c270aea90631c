' Exposes the fields of the applicant record held in ExamSessionApplicant_ExamSessionApplicantLK
' as read-only properties for binding, each paired with a _Label and a _Visible property, and a
' _Formatted property for the date and money fields. Every value getter reads through to that
' record with a null-conditional access, so nothing is cached here and a missing record yields
' Nothing, False, zero or Guid.Empty depending on the type. When Bootstrapper.IsDesignMode is set,
' the value getters return fixed placeholders so a designer has something to show. Label, format
' and visibility getters all ask a User* hook first, keyed by the property name, and use their own
' built-in rule only when the hook declines.
Option Explicit On
Option Infer On
Option Strict On

Imports System.ComponentModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModel

#Region " ExamRecord_ "

#Region " ExamRecord_ChangeRequestInfo "

  ''' <summary>
  ''' The UserCodeCheckVisibility hook decides outright when it returns Hide or Show; only
  ''' Notspecified falls through to the view-mode rule below, which is the same in every _Visible
  ''' property of this class.
  ''' </summary>
  Public ReadOnly Property ExamSessionApplicant_ChangeRequestInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_ChangeRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' With the VB = operator a Nothing string equals "", so in read-only mode the field
              ' is hidden both when the record is missing and when its text is empty; "abc" shows,
              ' while "" and Nothing both hide.
              If ExamSessionApplicant_ChangeRequestInfo = "" Then
                Return False
              Else
                Return True
              End If

            ' In any view mode other than ReadOnly the field is shown even when it holds nothing.
            Case Else
              Return True
          End Select


        ' Any hook result other than the three named values hides the field.
        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_ExamTime "

  ''' <summary>
  ''' The VSEditor attribute ties this property to the ExamTime column of tblExamSessionApplicant;
  ''' the getter only reads the linked record and never stores a copy.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "ExamTime")>
  Public ReadOnly Property ExamSessionApplicant_ExamTime As Date?
    Get
      ' The design-mode placeholder has a value, so in a designer the _Formatted and _Visible
      ' properties take their has-value paths without any record loaded.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      ' When the linked record is Nothing, the ?. operator gives Nothing instead of throwing, so
      ' the result has no value.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.ExamTime
    End Get
  End Property

  ''' <summary>
  ''' Display text for ExamTime; on the default path this is "" when there is no date.
  ''' </summary>
  Public ReadOnly Property ExamSessionApplicant_ExamTime_Formatted() As String
    Get
      Dim strFormattedValue As String = ""

      ' The hook is tried first. If it returns True, whatever strFormattedValue holds after the
      ' call is returned unchanged, even "". Only when it returns False is the built-in format
      ' applied.
      If Not UserGetFormattedValue("ExamSessionApplicant_ExamTime", strFormattedValue) Then
        ' Without this test a missing date would format to "", but the explicit check keeps the
        ' result "" without calling String.Format.
        If ExamSessionApplicant_ExamTime.HasValue Then
          ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year. The
          ' month name follows CurrentUICulture, whereas the cost fields format with the thread's
          ' CurrentCulture, so the two can differ when the UI and regional cultures differ.
          strFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSessionApplicant_ExamTime)
        End If
      End If

      Return strFormattedValue
    End Get
  End Property

  ''' <summary>
  ''' Caption for the ExamTime field, built in the same way as every _Label property in this class.
  ''' </summary>
  Public ReadOnly Property ExamSessionApplicant_ExamTime_Label() As String
    Get
      Dim strLabelDsc As String = ""

      ' A True result from UserGetLabelDsc means strLabelDsc is returned as it stands. On False,
      ' the text comes from XperiosLanguage.GetLanguageString, called with the column name as key
      ' and a spaced-out caption.
      If Not UserGetLabelDsc("ExamSessionApplicant_ExamTime", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("ExamTime", "Exam Time")
      End If

      Return strLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Visibility follows the shared rule; for this nullable date, "empty" means having no value.
  ''' </summary>
  Public ReadOnly Property ExamSessionApplicant_ExamTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_ExamTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Because ExamTime is Date?, emptiness is tested with HasValue rather than a string
              ' comparison; a missing record also lands here as no value.
              If Not ExamSessionApplicant_ExamTime.HasValue Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_ExamCentre "

  ''' <summary>
  ''' Reference to an exam centre stored as a nullable Guid; the caption is the only text this
  ''' region provides for it.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "ExamCentre")>
  Public ReadOnly Property ExamSessionApplicant_ExamCentre As Guid?
    Get
      ' The placeholder Guid is a present value, so a read-only designer view still shows the
      ' field.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing when no applicant record is linked.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.ExamCentre
    End Get
  End Property

  ''' <summary>
  ''' Label lookup uses the key "ExamCentre"; the hook can replace it per user or screen.
  ''' </summary>
  Public ReadOnly Property ExamSessionApplicant_ExamCentre_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_ExamCentre", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ExamCentre_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_ExamCentre")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A centre reference with no value hides the field in read-only mode, the same as a
              ' missing record.
              If Not ExamSessionApplicant_ExamCentre.HasValue Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_UnavailableDates "

  ''' <summary>
  ''' MaxLength:=256 on the attribute records the column length for this text field; this getter
  ''' does not check or trim the length itself.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "UnavailableDates", MaxLength:=256)>
  Public ReadOnly Property ExamSessionApplicant_UnavailableDates As String
    Get
      ' A non-empty placeholder keeps the field visible in a read-only designer view.
      If Bootstrapper.IsDesignMode Then Return "(UnavailableDates Value)"
      ' May return Nothing; consumers that concatenate or measure this text must allow for that.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.UnavailableDates
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_UnavailableDates_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_UnavailableDates", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_UnavailableDates_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_UnavailableDates")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Nothing and "" both count as empty here, so a free-text value of spaces only is
              ' treated as present and shown.
              If ExamSessionApplicant_UnavailableDates = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_TeacherGivenPermission "

  ''' <summary>
  ''' Unlike the nullable fields, this flag is a plain Boolean, so the property can never report
  ''' "not set".
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "TeacherGivenPermission")>
  Public ReadOnly Property ExamSessionApplicant_TeacherGivenPermission As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      ' If(…, False) collapses a missing record into False, making it indistinguishable from a
      ' record whose flag is unchecked.
      Return If(ExamSessionApplicant_ExamSessionApplicantLK?.TeacherGivenPermission, False)
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_TeacherGivenPermission_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_TeacherGivenPermission", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_TeacherGivenPermission_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_TeacherGivenPermission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Both view-mode branches return True, so unless the hook hides it, this checkbox
              ' shows in read-only mode even when False; a Boolean has no empty state to test.
              Return True

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_ApplicantsTeacherName "

  ''' <summary>
  ''' Teacher name text, length 256 per the attribute, read straight from the linked record.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherName", MaxLength:=256)>
  Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ApplicantsTeacherName Value)"
      ' Returns Nothing rather than "" when no record is linked; the _Visible check below copes
      ' with either.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.ApplicantsTeacherName
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherName_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_ApplicantsTeacherName", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_ApplicantsTeacherName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A blank teacher name hides the field only in read-only mode; in edit modes it
              ' stays visible.
              If ExamSessionApplicant_ApplicantsTeacherName = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_ApplicantsTeacherEmail "

  ''' <summary>
  ''' Teacher email is held as plain text of length 256; no format check is made in this getter.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherEmail", MaxLength:=256)>
  Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherEmail As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ApplicantsTeacherEmail Value)"
      ' Nothing when the record is absent, the same as the other text fields.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.ApplicantsTeacherEmail
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherEmail_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_ApplicantsTeacherEmail", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_ApplicantsTeacherEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Hidden in read-only mode when Nothing or "", by the same VB string equality used
              ' above.
              If ExamSessionApplicant_ApplicantsTeacherEmail = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_PrerequisiteResult "

  ''' <summary>
  ''' Boolean prerequisite flag; a missing record reads as False through the coalesce below.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "PrerequisiteResult")>
  Public ReadOnly Property ExamSessionApplicant_PrerequisiteResult As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      ' The fallback is False, so code reading this cannot tell "no record" from "did not pass".
      Return If(ExamSessionApplicant_ExamSessionApplicantLK?.PrerequisiteResult, False)
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_PrerequisiteResult_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_PrerequisiteResult", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_PrerequisiteResult_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_PrerequisiteResult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Always shown unless the hook hides it, since a Boolean field has no empty value to
              ' suppress.
              Return True

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_PrerequisiteDate "

  ''' <summary>
  ''' Despite its name, PrerequisiteDate is a String with MaxLength:=4, not a Date, so it has no
  ''' _Formatted companion and emptiness is judged as text.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "PrerequisiteDate", MaxLength:=4)>
  Public ReadOnly Property ExamSessionApplicant_PrerequisiteDate As String
    Get
      ' Design-mode placeholder text, non-empty so the field shows in a designer.
      If Bootstrapper.IsDesignMode Then Return "(PrerequisiteDate Value)"
      Return ExamSessionApplicant_ExamSessionApplicantLK?.PrerequisiteDate
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_PrerequisiteDate_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_PrerequisiteDate", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_PrerequisiteDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_PrerequisiteDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A four-character text such as "abcd" shows in read-only mode; "" or Nothing hides
              ' it.
              If ExamSessionApplicant_PrerequisiteDate = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_Subject "

  ''' <summary>
  ''' Subject reference as a nullable Guid, read from the linked record like ExamCentre.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "Subject")>
  Public ReadOnly Property ExamSessionApplicant_Subject As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing when no applicant record is linked, which _Visible treats as empty.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.Subject
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Subject_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_Subject", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Subject_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' No subject value hides the field in read-only mode only.
              If Not ExamSessionApplicant_Subject.HasValue Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_Notes "

  ''' <summary>
  ''' Free-text notes with MaxLength:=1000 on the attribute; the getter does no length handling.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "Notes", MaxLength:=1000)>
  Public ReadOnly Property ExamSessionApplicant_Notes As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
      ' Returns the record's text as is, or Nothing when there is no record.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.Notes
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Notes_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_Notes", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Notes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Empty notes disappear from read-only views but remain visible, as an empty field,
              ' in other modes.
              If ExamSessionApplicant_Notes = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_ExamSessionGrade "

  ''' <summary>Property Description: Reference to the (Centre) Grade used for pricing</summary>
  <VSEditor("tblExamSessionApplicant", "ExamSessionGrade")>
  Public ReadOnly Property ExamSessionApplicant_ExamSessionGrade As Guid
    Get
      ' The design-mode placeholder is returned even though the type here is a non-nullable Guid.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' ExamSessionGrade is a non-nullable Guid, so a missing record is coalesced to Guid.Empty
      ' rather than Nothing.
      Return If(ExamSessionApplicant_ExamSessionApplicantLK?.ExamSessionGrade, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ExamSessionGrade_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_ExamSessionGrade", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_ExamSessionGrade_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_ExamSessionGrade")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' With no nullable state to test, both branches return True and the grade shows in
              ' read-only mode even when it is Guid.Empty.
              Return True

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_AccompanistRequired "

  ''' <summary>Property Description: Do they need an accompanist?</summary>
  <VSEditor("tblExamSessionApplicant", "AccompanistRequired")>
  Public ReadOnly Property ExamSessionApplicant_AccompanistRequired As Boolean
    Get
      ' Design mode shows the flag as unchecked.
      If Bootstrapper.IsDesignMode Then Return False
      ' A missing record reads as False, the same as an explicit "no".
      Return If(ExamSessionApplicant_ExamSessionApplicantLK?.AccompanistRequired, False)
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_AccompanistRequired_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_AccompanistRequired", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("AccompanistRequired", "Accompanist Required")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_AccompanistRequired_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_AccompanistRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Always visible unless the hook says otherwise, like the other Boolean flags.
              Return True

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_AccompanistCost "

  ''' <summary>Property Description: The Accompanist's Cost</summary>
  <VSEditor("tblExamSessionApplicant", "AccompanistCost")>
  Public ReadOnly Property ExamSessionApplicant_AccompanistCost As Decimal
    Get
      ' The design-mode value of 1 is non-zero on purpose, so the read-only zero test in _Visible
      ' does not hide the field in a designer.
      If Bootstrapper.IsDesignMode Then Return 1D
      ' A missing record yields 0D, which _Visible then treats as empty.
      Return If(ExamSessionApplicant_ExamSessionApplicantLK?.AccompanistCost, 0D)
    End Get
  End Property

  ''' <summary>
  ''' Money display for the accompanist cost; unlike the date, a value always exists here, so the
  ''' default path never returns "".
  ''' </summary>
  Public ReadOnly Property ExamSessionApplicant_AccompanistCost_Formatted() As String
    Get
      Dim strFormattedValue As String = ""

      If Not UserGetFormattedValue("ExamSessionApplicant_AccompanistCost", strFormattedValue) Then
        ' "{0:c}" uses the currency format of the thread's CurrentCulture, since no provider is
        ' passed; for example, 12.5 under en-US becomes "$12.50". Zero is formatted too, not
        ' blanked.
        strFormattedValue = String.Format("{0:c}", ExamSessionApplicant_AccompanistCost)
      End If

      Return strFormattedValue
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_AccompanistCost_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_AccompanistCost", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_AccompanistCost_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_AccompanistCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' In read-only mode a cost of exactly zero is hidden, so 0.00 hides while 0.01
              ' shows. A missing record also gives zero and hides.
              If ExamSessionApplicant_AccompanistCost = Decimal.Zero Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_CertificateRequired "

  ''' <summary>Property Description: Do they need a certificate?</summary>
  <VSEditor("tblExamSessionApplicant", "CertificateRequired")>
  Public ReadOnly Property ExamSessionApplicant_CertificateRequired As Boolean
    Get
      ' Design mode shows the certificate flag as unchecked.
      If Bootstrapper.IsDesignMode Then Return False
      ' Coalesces a missing record to False, so only a linked record can report True.
      Return If(ExamSessionApplicant_ExamSessionApplicantLK?.CertificateRequired, False)
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_CertificateRequired_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_CertificateRequired", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("CertificateRequired", "Certificate Required")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_CertificateRequired_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_CertificateRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Shown in every mode unless the hook hides it.
              Return True

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_CertificateCost "

  ''' <summary>Property Description: The Cost of the Certificate</summary>
  <VSEditor("tblExamSessionApplicant", "CertificateCost")>
  Public ReadOnly Property ExamSessionApplicant_CertificateCost As Decimal
    Get
      ' The non-zero design value of 1 keeps the read-only visibility test from hiding the field
      ' in a designer.
      If Bootstrapper.IsDesignMode Then Return 1D
      ' Falls back to 0D when no record is linked, the same as the accompanist cost.
      Return If(ExamSessionApplicant_ExamSessionApplicantLK?.CertificateCost, 0D)
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_CertificateCost_Formatted() As String
    Get
      Dim strFormattedValue As String = ""

      If Not UserGetFormattedValue("ExamSessionApplicant_CertificateCost", strFormattedValue) Then
        ' Same currency formatting as AccompanistCost; with en-US, 40 becomes "$40.00".
        strFormattedValue = String.Format("{0:c}", ExamSessionApplicant_CertificateCost)
      End If

      Return strFormattedValue
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_CertificateCost_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_CertificateCost", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_CertificateCost_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_CertificateCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Zero cost hides the field in read-only mode; any non-zero amount, including a
              ' negative one, shows it.
              If ExamSessionApplicant_CertificateCost = Decimal.Zero Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_ExamSessionApplicantExamineeLK "

#End Region

#Region " ExamRecord_Tags "

  ''' <summary>Property Description: tags list</summary>
  <VSEditor("tblExamSessionApplicant", "Tags", MaxLength:=4000)>
  Public ReadOnly Property ExamSessionApplicant_Tags As String
    Get
      ' Tags are kept as one string of up to 4000 characters per the attribute; nothing here
      ' splits it into a list.
      If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
      ' Returns the raw tag text or Nothing when there is no record.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.Tags
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Tags_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_Tags", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Tags_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' An empty or missing tag string hides the field in read-only mode.
              If ExamSessionApplicant_Tags = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_Remission "

  ''' <summary>
  ''' Remission reference stored as a nullable Guid on the applicant record.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "Remission")>
  Public ReadOnly Property ExamSessionApplicant_Remission As Guid?
    Get
      ' The placeholder has a value, so a read-only designer view shows the field.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing when no record is linked, which counts as no value below.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.Remission
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Remission_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_Remission", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Remission_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_Remission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' Read-only views hide the field when no remission is set.
              If Not ExamSessionApplicant_Remission.HasValue Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#Region " ExamRecord_Subsidy "

  ''' <summary>
  ''' Subsidy reference, handled exactly like Remission.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "Subsidy")>
  Public ReadOnly Property ExamSessionApplicant_Subsidy As Guid?
    Get
      ' Placeholder with a value so the designer shows the field.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The null-conditional read gives Nothing without a linked record.
      Return ExamSessionApplicant_ExamSessionApplicantLK?.Subsidy
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Subsidy_Label() As String
    Get
      Dim strLabelDsc As String = ""

      If Not UserGetLabelDsc("ExamSessionApplicant_Subsidy", strLabelDsc) Then
        strLabelDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      End If

      Return strLabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamSessionApplicant_Subsidy_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionApplicant_Subsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A subsidy with no value is hidden in read-only mode; in edit modes it remains
              ' visible so one can be chosen.
              If Not ExamSessionApplicant_Subsidy.HasValue Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select


        Case Else
          Return False

      End Select

    End Get
  End Property

#End Region

#End Region

End Class
