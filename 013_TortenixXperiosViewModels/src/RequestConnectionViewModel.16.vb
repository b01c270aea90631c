' Exposes fields of the teacher record reached through TeacherID_TeacherLK as read-only view-model
' properties. Each field has a label and a visibility flag, and the dates and the registration
' category also have a display string. Every value getter returns a fixed sample while
' Bootstrapper.IsDesignMode is set; otherwise it reads the lookup through a null-conditional, so a
' missing teacher gives Nothing. Labels, visibility and formatting first ask the UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue hooks, each keyed by the property's name as a
' string, and use built-in rules only when the hook gives no answer. The visibility rules read the
' value getters, so in design mode they see the same samples.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class RequestConnectionViewModel

#Region "properties"
  ''' <summary>
  ''' The hook decides first: Show makes the field visible, and Hide or any enum value not listed
  ''' here hides it. With Notspecified the view mode decides: in View mode an empty number is
  ''' hidden, and in every other mode the field is shown. TeacherID_DfEENo is read from elsewhere in
  ''' this class.
  ''' </summary>
  Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DfEENo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              ' VB string equality treats Nothing as equal to "", so both a blank number and a
              ' missing teacher lookup hide the field here.
              If Me.TeacherID_DfEENo = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        ' Reached only for a hook result outside the three named members; such a result hides the
        ' field rather than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Returns Nothing when TeacherID_TeacherLK is Nothing, because the ?. operator stops before
  ''' reading TravelBase. In design mode a placeholder text is returned instead, so the designer
  ''' shows a visible sample without a loaded record.
  ''' </summary>
  <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
  Public ReadOnly Property TeacherID_TravelBase As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(TravelBase Value)"
      End If
      Return Me.TeacherID_TeacherLK?.TravelBase
    End Get
  End Property
  ''' <summary>
  ''' When UserGetLabelDsc reports True, the text it left in result is returned. When it reports
  ''' False, the language lookup is asked for key TravelBase with "Travel Base" as the default.
  ''' Every _Label property below follows this two-step rule, each with its own key and default
  ''' text.
  ''' </summary>
  Public ReadOnly Property TeacherID_TravelBase_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_TravelBase", result) = False Then
        result = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Same rule as TeacherID_DfEENo_Visible. Because of the string test, a Nothing travel base from
  ''' a missing lookup hides the field in View mode just as an empty one does.
  ''' </summary>
  Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_TravelBase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_TravelBase = "" Then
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
  ''' <summary>
  ''' Area is a nullable Guid, so without a teacher lookup the ?. chain yields a Guid? with no value
  ''' rather than failing.
  ''' </summary>
  <VSEditor("tblTeacher", "Area")>
  Public ReadOnly Property TeacherID_Area As Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.TeacherID_TeacherLK?.Area
    End Get
  End Property
  ''' <summary>
  ''' Label for the area field, from the hook or else the language key Area.
  ''' </summary>
  Public ReadOnly Property TeacherID_Area_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_Area", result) = False Then
        result = XperiosLanguage.GetLanguageString("Area", "Area")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' For a Guid field the emptiness test is HasValue = False, since an empty-string test cannot
  ''' apply to Guid?. In View mode the field is hidden when the teacher has no area or when no
  ''' teacher lookup exists.
  ''' </summary>
  Public ReadOnly Property TeacherID_Area_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_Area")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_Area.HasValue = False Then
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
  ''' <summary>
  ''' Same shape as TeacherID_Area: a nullable Guid read from the lookup, with a design-mode sample.
  ''' </summary>
  <VSEditor("tblTeacher", "Faculty")>
  Public ReadOnly Property TeacherID_Faculty As Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.TeacherID_TeacherLK?.Faculty
    End Get
  End Property
  Public ReadOnly Property TeacherID_Faculty_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_Faculty", result) = False Then
        result = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Uses HasValue as the View-mode emptiness test, as TeacherID_Area_Visible does.
  ''' </summary>
  Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_Faculty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_Faculty.HasValue = False Then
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
  ''' <summary>
  ''' Nullable Guid for the line manager, read through the lookup; it has no value when no teacher
  ''' is loaded.
  ''' </summary>
  <VSEditor("tblTeacher", "LineManager")>
  Public ReadOnly Property TeacherID_LineManager As Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.TeacherID_TeacherLK?.LineManager
    End Get
  End Property
  Public ReadOnly Property TeacherID_LineManager_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_LineManager", result) = False Then
        result = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Hidden in View mode only when the line manager Guid has no value, unless the hook says Show or
  ''' Hide.
  ''' </summary>
  Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_LineManager")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_LineManager.HasValue = False Then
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
  ''' <summary>
  ''' The MaxLength of 1000 in the attribute is metadata only; this getter does not shorten the text
  ''' it returns.
  ''' </summary>
  <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
  Public ReadOnly Property TeacherID_TeacherQualification As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(TeacherQualification Value)"
      End If
      Return Me.TeacherID_TeacherLK?.TeacherQualification
    End Get
  End Property
  Public ReadOnly Property TeacherID_TeacherQualification_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_TeacherQualification", result) = False Then
        result = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' String emptiness test; as with the other text fields, a Nothing value from a missing lookup
  ''' counts as empty.
  ''' </summary>
  Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_TeacherQualification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_TeacherQualification = "" Then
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
  ''' <summary>
  ''' Returns the full bio text from the lookup. The 10000 limit named in the attribute is not
  ''' applied here.
  ''' </summary>
  <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
  Public ReadOnly Property TeacherID_BioText As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(BioText Value)"
      End If
      Return Me.TeacherID_TeacherLK?.BioText
    End Get
  End Property
  Public ReadOnly Property TeacherID_BioText_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_BioText", result) = False Then
        result = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' In View mode, blank or missing bio text hides the field. In other modes it is shown unless the
  ''' hook hides it.
  ''' </summary>
  Public ReadOnly Property TeacherID_BioText_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_BioText")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_BioText = "" Then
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
  ''' <summary>
  ''' Declared as Boolean rather than Boolean?, so the result of the ?. read is converted to a plain
  ''' Boolean on return. The design-mode sample is False.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionModerator")>
  Public ReadOnly Property TeacherID_VisionModerator As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return False
      End If
      Return Me.TeacherID_TeacherLK?.VisionModerator
    End Get
  End Property
  Public ReadOnly Property TeacherID_VisionModerator_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_VisionModerator", result) = False Then
        result = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Both View-mode branches return True because a Boolean always has a value. Under Notspecified
  ''' the field is therefore shown in every mode, and only Hide or an unlisted hook result hides it.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_VisionModerator")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Plain Boolean like TeacherID_VisionModerator, converted from the ?. read on return.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionAdministrator")>
  Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return False
      End If
      Return Me.TeacherID_TeacherLK?.VisionAdministrator
    End Get
  End Property
  Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_VisionAdministrator", result) = False Then
        result = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Same as TeacherID_VisionModerator_Visible: with no hook decision, the field is visible in
  ''' every view mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_VisionAdministrator")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Nullable Date read from the lookup; the design-mode sample is a fixed date built with CDate
  ''' from text.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheck")>
  Public ReadOnly Property TeacherID_DBSCheck As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.TeacherID_TeacherLK?.DBSCheck
    End Get
  End Property
  ''' <summary>
  ''' When UserGetFormattedValue reports False, a present date is written with the dd-MMM-yy
  ''' pattern: two-digit day, the month abbreviation, and two-digit year. A missing date leaves the
  ''' empty string. The provider is the current UI culture, so month names follow the user's display
  ''' language rather than the formatting culture.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TeacherID_DBSCheck", result) = False Then
        If Me.TeacherID_DBSCheck.HasValue = True Then
          ' Passing the nullable directly works because boxing a Date? that has a value boxes the
          ' plain Date, which then honours the custom format string.
          result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheck)
        End If
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSCheck_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheck", result) = False Then
        result = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Visibility reads TeacherID_DBSCheck itself, not the formatted string, so a hook-supplied
  ''' format or an empty format result does not change whether the field shows.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheck")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_DBSCheck.HasValue = False Then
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
  ''' <summary>
  ''' Nullable submission date, read through the lookup like TeacherID_DBSCheck.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckSubmit")>
  Public ReadOnly Property TeacherID_DBSCheckSubmit As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.TeacherID_TeacherLK?.DBSCheckSubmit
    End Get
  End Property
  ''' <summary>
  ''' Same formatting rule as TeacherID_DBSCheck_Formatted: the hook text wins, otherwise dd-MMM-yy
  ''' in the UI culture, or "" when there is no date.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TeacherID_DBSCheckSubmit", result) = False Then
        If Me.TeacherID_DBSCheckSubmit.HasValue = True Then
          result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheckSubmit)
        End If
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheckSubmit", result) = False Then
        result = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Hidden in View mode when the submission date has no value.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_DBSCheckSubmit.HasValue = False Then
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
  ''' <summary>
  ''' Text reference read from the lookup; Nothing when no teacher is loaded. MaxLength is not
  ''' applied by this getter.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
  Public ReadOnly Property TeacherID_DBSCheckRef As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(DBSCheckRef Value)"
      End If
      Return Me.TeacherID_TeacherLK?.DBSCheckRef
    End Get
  End Property
  ''' <summary>
  ''' Label from the hook or else language key DBSCheckRef.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheckRef", result) = False Then
        result = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' String test, so Nothing and "" both hide the reference in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_DBSCheckRef = "" Then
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
  ''' <summary>
  ''' Nullable date read from the lookup, with a fixed CDate sample in design mode.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.TeacherID_TeacherLK?.DBSFormSentToContactDate
    End Get
  End Property
  ''' <summary>
  ''' An empty string results when both the hook declines and the date has no value. The dd-MMM-yy
  ''' pattern is used otherwise.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", result) = False Then
        If Me.TeacherID_DBSFormSentToContactDate.HasValue = True Then
          result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSFormSentToContactDate)
        End If
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Hidden in View mode when the date has no value or no teacher lookup exists.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_DBSFormSentToContactDate.HasValue = False Then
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
  ''' <summary>
  ''' Nullable date read from the lookup; in design mode it is the same fixed sample as the other
  ''' dates.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
    End Get
  End Property
  ''' <summary>
  ''' Same three outcomes as the other _Formatted properties: hook text, a dd-MMM-yy date in the UI
  ''' culture, or "".
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", result) = False Then
        If Me.TeacherID_DBSFormReturnedFromContactDate.HasValue = True Then
          result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSFormReturnedFromContactDate)
        End If
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' View-mode visibility depends on HasValue of the raw date, not on its formatted text.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_DBSFormReturnedFromContactDate.HasValue = False Then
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
  ''' <summary>
  ''' Notes text from the lookup; the attribute's 255 limit is not enforced by this getter.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
  Public ReadOnly Property TeacherID_DBSCheckNotes As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(DBSCheckNotes Value)"
      End If
      Return Me.TeacherID_TeacherLK?.DBSCheckNotes
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheckNotes", result) = False Then
        result = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Blank or missing notes hide the field in View mode; in other modes they are shown unless the
  ''' hook hides them.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_DBSCheckNotes = "" Then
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
  ''' <summary>
  ''' Nullable expiry date read from the lookup.
  ''' </summary>
  <VSEditor("tblTeacher", "EWCRegistrationExpires")>
  Public ReadOnly Property TeacherID_EWCRegistrationExpires As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.TeacherID_TeacherLK?.EWCRegistrationExpires
    End Get
  End Property
  ''' <summary>
  ''' Uses the same dd-MMM-yy pattern as the other dates, so only day, month abbreviation and
  ''' two-digit year appear; time of day is dropped.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TeacherID_EWCRegistrationExpires", result) = False Then
        If Me.TeacherID_EWCRegistrationExpires.HasValue = True Then
          result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_EWCRegistrationExpires)
        End If
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
    Get
      Dim result As String = ""
      If Me.UserGetLabelDsc("TeacherID_EWCRegistrationExpires", result) = False Then
        result = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Hidden in View mode when there is no expiry date.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.View
              If Me.TeacherID_EWCRegistrationExpires.HasValue = False Then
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
  ''' <summary>
  ''' Int32 holding combined category flags. The design-mode value is 0, and 0 And any member is 0,
  ''' so no test in the formatted property passes and its display is empty unless the hook supplies
  ''' text.
  ''' </summary>
  <VSEditor("tblTeacher", "EWCRegistrationCategory")>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory As Int32
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return 0
      End If
      ' The ?. read is converted to Int32 on return, as the Boolean fields are converted to
      ' Boolean.
      Return Me.TeacherID_TeacherLK?.EWCRegistrationCategory
    End Get
  End Property
  ''' <summary>
  ''' Builds a readable list of the registration categories present in the flags value. Each enum
  ''' member is tested with a bitwise And, and each match appends fixed English text, separated by "
  ''' And ". For example, when only the SchoolTeacher and YouthWorker tests pass, the result is
  ''' "SchoolTeacher And Youth Worker". Text comes out in the order of the tests below, whatever the
  ''' numeric order of the flags. Unlike the labels, none of it goes through XperiosLanguage.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
    Get
      Dim result As String = ""
      If Me.UserGetFormattedValue("TeacherID_EWCRegistrationCategory", result) = False Then
        ' The And keeps only the bits shared with the member. The test therefore passes when the
        ' value and the member have any bit in common, not only when all of the member's bits are
        ' set.
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None) <> 0 Then
          ' The separator is added only once result already holds text, so the first match carries
          ' no leading " And ".
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "None"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "SchoolTeacher"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSpecialPost16InstitutionLearningSupportWorker) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Independent Special Post-16 Institution Learning Support Worker"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Youth Worker"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFurtherEducation) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Principals and senior leaders in further education"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "IndependantSchoolTeacher"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "FE Learning Support Worker"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "School Learning Support Worker"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Adult learning practitioners"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Independent Special Post-16 Institution Teacher"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Youth Support Worker"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolLearningSupportWorker) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Independent School Learning Support Worker"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          result = result & "Work Based Learning Practitioner"
        End If
        If (Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher) <> 0 Then
          If result <> "" Then
            result = result & " And "
          End If
          ' Last test: a value whose bits match none of the members appends nothing and leaves the
          ' empty string.
          result = result & "FE Teacher"
        End If
      End If
      ' When the hook reports True, the text it put in result is returned untouched, since every
      ' flag test sits inside the False branch.
      Return result
    End Get
  End Property
#End Region

End Class
