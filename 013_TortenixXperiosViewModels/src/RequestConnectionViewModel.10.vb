' Exposes pupil fields to a bound view as read-only properties, each read through PupilID_PupilLK,
' and gives each field a caption and a visibility flag; the two date fields also get a display
' string. Every value getter first checks Bootstrapper.IsDesignMode and, when it is set, returns a
' fixed literal without reading PupilID_PupilLK. Captions and display strings first take a
' per-user result from UserGetLabelDsc or UserGetFormattedValue and fall back to built-in text
' only when none is supplied. Visibility getters turn the UserCodeCheckVisibility result into a
' Boolean, and in list mode with no explicit rule they test the matching value getter, so they
' depend on both ViewMode and PupilID_PupilLK.
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModel

#Region "Pupil Been In Care"

  ''' <summary>
  ''' Caption for the been-in-care field: the user-level label lookup is tried first, so a
  ''' configured label always wins over the language table.
  ''' </summary>
  Public ReadOnly Property PupilID_BeenInCare_Label As String
    Get
      ' Starts as an empty string so the variable holds a defined value whichever branch is taken
      ' after the lookup call.
      Dim labelDsc As String = ""
      ' When UserGetLabelDsc reports True, the text left in labelDsc after the call is returned as
      ' is, even if that text is empty.
      If UserGetLabelDsc("PupilID_BeenInCare", labelDsc) = True Then
        Return labelDsc
      Else
        ' No user label exists, so the caption comes from XperiosLanguage under the key
        ' "BeenInCare", with the literal text passed as the second argument.
        Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Hide gives False and Show gives True in any view mode. Notspecified is the only case that
  ''' looks at data: in List mode the field is hidden when PupilID_BeenInCare is empty, and in every
  ''' other mode it is shown. For example, with no rule, List mode and a value of "", the result is
  ''' False.
  ''' </summary>
  Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' A VB string comparison treats Nothing as equal to "", so a missing pupil record,
            ' which yields Nothing, hides the field just as an empty string does.
            If PupilID_BeenInCare = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      ' Reached only when UserCodeCheckVisibility returns a value other than the three handled
      ' here; that result is treated as hidden.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the "No" choice is keyed separately as "PupilID_BeenInCare_No", so it can be
  ''' hidden on its own. Unlike the field itself, it never checks a value, and Notspecified means
  ''' shown in every view mode.
  ''' </summary>
  Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The key passed below is spelled exactly as "PupilID_BeenInCare_PerferNotToSay", so any user
  ''' rule has to be stored under that same spelling to match.
  ''' </summary>
  Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same mapping as the other two choices: only an explicit Hide rule, or an unhandled enum value,
  ''' makes the "Yes" choice disappear.
  ''' </summary>
  Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Time In Care"

  ''' <summary>
  ''' The attribute names table tblPupil, column TimeInCare and a MaxLength of 50. The getter itself
  ''' does not enforce that length.
  ''' </summary>
  <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
  Public ReadOnly Property PupilID_TimeInCare As String
    Get
      ' In design mode a fixed literal is returned before PupilID_PupilLK is touched, so the
      ' List-mode emptiness check further down sees a non-empty value.
      If Bootstrapper.IsDesignMode Then
        Return "(TimeInCare Value)"
      End If
      ' The null-conditional gives Nothing when no pupil record is loaded, instead of throwing.
      Return PupilID_PupilLK?.TimeInCare
    End Get
  End Property

  Public ReadOnly Property PupilID_TimeInCare_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_TimeInCare", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
      End If
    End Get
  End Property

  ''' <summary>
  ''' With no explicit rule in List mode, the field hides when PupilID_TimeInCare is Nothing or "".
  ''' Outside List mode it shows regardless of the value.
  ''' </summary>
  Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            If PupilID_TimeInCare = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil YoungCarer"

  ''' <summary>
  ''' The attribute names tblPupil.YoungCarer. The property is a plain Boolean, so the view always
  ''' receives True or False.
  ''' </summary>
  <VSEditor("tblPupil", "YoungCarer")>
  Public ReadOnly Property PupilID_YoungCarer As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      ' If folds both a missing pupil record and a Nothing flag into False, so "no record" and
      ' "not a young carer" look the same to the view.
      Return If(PupilID_PupilLK?.YoungCarer, False)
    End Get
  End Property

  Public ReadOnly Property PupilID_YoungCarer_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_YoungCarer", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Notspecified yields True in every view mode, because the List-mode block holds no statements.
  ''' For this field only an explicit Hide rule, or an unhandled enum value, gives False.
  ''' </summary>
  Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Contact1ID"

  ''' <summary>
  ''' A nullable Guid is read through PupilID_PupilLK. The attribute names tblPupil.Contact1ID.
  ''' </summary>
  <VSEditor("tblPupil", "Contact1ID")>
  Public ReadOnly Property PupilID_Contact1ID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a fixed parsed Guid. Because it is a value and not Nothing, the
        ' List-mode visibility test treats the field as present.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Nothing when either the pupil record or its Contact1ID is absent; the visibility getter
      ' depends on that to hide the field in List mode.
      Return PupilID_PupilLK?.Contact1ID
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1ID_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Contact1ID", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
      End If
    End Get
  End Property

  ''' <summary>
  ''' For nullable fields the List-mode test is Is Nothing rather than a string comparison, so any
  ''' stored Guid, whatever its value, keeps the field visible.
  ''' </summary>
  Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            If PupilID_Contact1ID Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Contact2ID"

  ''' <summary>
  ''' Mirrors Contact1ID, but reads Contact2ID and carries its own attribute, label key and
  ''' visibility key.
  ''' </summary>
  <VSEditor("tblPupil", "Contact2ID")>
  Public ReadOnly Property PupilID_Contact2ID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return PupilID_PupilLK?.Contact2ID
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2ID_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Contact2ID", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
      End If
    End Get
  End Property

  ''' <summary>
  ''' A user rule keyed "PupilID_Contact2ID" controls this flag independently of the Contact1ID
  ''' rule.
  ''' </summary>
  Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            If PupilID_Contact2ID Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Contact1RelationshipType"

  ''' <summary>
  ''' The relationship type is held as a nullable Guid, not text. The view therefore gets an
  ''' identifier, not a caption.
  ''' </summary>
  <VSEditor("tblPupil", "Contact1RelationshipType")>
  Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return PupilID_PupilLK?.Contact1RelationshipType
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Contact1RelationshipType", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
      End If
    End Get
  End Property

  ''' <summary>
  ''' In List mode with no rule, the field hides only when PupilID_Contact1RelationshipType is
  ''' Nothing, which includes the case with no pupil record loaded.
  ''' </summary>
  Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            If PupilID_Contact1RelationshipType Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Contact2RelationshipType"

  ''' <summary>
  ''' Same shape as the contact 1 relationship type, read from Contact2RelationshipType.
  ''' </summary>
  <VSEditor("tblPupil", "Contact2RelationshipType")>
  Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return PupilID_PupilLK?.Contact2RelationshipType
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Contact2RelationshipType", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Hide and Show rules override the data test entirely; the Is Nothing check runs only for
  ''' Notspecified in List mode.
  ''' </summary>
  Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            If PupilID_Contact2RelationshipType Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil EducationEstablishment"

  ''' <summary>
  ''' The attribute names tblPupil.EducationEstablishment with a MaxLength of 250.
  ''' </summary>
  <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
  Public ReadOnly Property PupilID_EducationEstablishment As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(EducationEstablishment Value)"
      End If
      ' A null-conditional read, so a missing pupil record gives Nothing rather than an exception.
      Return PupilID_PupilLK?.EducationEstablishment
    End Get
  End Property

  Public ReadOnly Property PupilID_EducationEstablishment_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_EducationEstablishment", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' Nothing and "" both compare equal here, so either one hides the field in List mode
            ' when no rule exists.
            If PupilID_EducationEstablishment = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil ContactShareInfoQuestionDate"

  ''' <summary>
  ''' A nullable date read from PupilID_PupilLK. It also feeds the _Formatted and _Visible getters
  ''' below.
  ''' </summary>
  <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        ' CDate parses this literal using the current culture's date rules.
        Return CDate("01-Jan-2000")
      End If
      Return PupilID_PupilLK?.ContactShareInfoQuestionDate
    End Get
  End Property

  ''' <summary>
  ''' Display text for the date: a per-user formatted value wins; otherwise the raw date is
  ''' formatted, and an absent date yields "".
  ''' </summary>
  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
    Get
      Dim formattedValue As String = ""
      ' When UserGetFormattedValue reports True, its text is returned without checking whether the
      ' underlying date has a value.
      If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", formattedValue) = True Then
        Return formattedValue
      Else
        If PupilID_ContactShareInfoQuestionDate.HasValue = True Then
          ' Formats with CurrentUICulture, not CurrentCulture, so the month abbreviation follows
          ' the UI language. The pattern pads day and year to two digits, so day 5 shows as "05".
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate.Value)
        End If
      End If
      ' Reached when no user format applies and the date is Nothing, so the view shows an empty
      ' string rather than a default date.
      Return ""
    End Get
  End Property

  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
      End If
    End Get
  End Property

  ''' <summary>
  ''' List mode with no rule hides the field when the date is Nothing; a formatted value supplied by
  ''' the user does not affect this test.
  ''' </summary>
  Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            If PupilID_ContactShareInfoQuestionDate Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Contact1ShareInfoAllowed"

  ''' <summary>
  ''' The attribute names tblPupil.Contact1ShareInfoAllowed. The property is a plain Boolean.
  ''' </summary>
  <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
  Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      ' A missing record or a Nothing flag both become False, so the view cannot tell "not
      ' allowed" apart from "unknown".
      Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
      End If
    End Get
  End Property

  ''' <summary>
  ''' The List-mode block is empty, so Notspecified returns True in every mode.
  ''' </summary>
  Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then

          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Contact2ShareInfoAllowed"

  ''' <summary>
  ''' Same shape as Contact1ShareInfoAllowed, read from Contact2ShareInfoAllowed.
  ''' </summary>
  <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
  Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
    End Get
  End Property

  Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Only an explicit Hide rule, or an unhandled enum value, hides this flag.
  ''' </summary>
  Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then

          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil NationalityCode"

  ''' <summary>
  ''' The attribute names tblPupil.NationalityCode with a MaxLength of 3. The design-mode literal
  ''' below is longer than that.
  ''' </summary>
  <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
  Public ReadOnly Property PupilID_NationalityCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(NationalityCode Value)"
      End If
      Return PupilID_PupilLK?.NationalityCode
    End Get
  End Property

  Public ReadOnly Property PupilID_NationalityCode_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_NationalityCode", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' Nothing and "" both hide the code in List mode when no rule exists.
            If PupilID_NationalityCode = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil EthnicGroup"

  ''' <summary>
  ''' The ethnic group is exposed as a nullable Guid, read through PupilID_PupilLK.
  ''' </summary>
  <VSEditor("tblPupil", "EthnicGroup")>
  Public ReadOnly Property PupilID_EthnicGroup As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return PupilID_PupilLK?.EthnicGroup
    End Get
  End Property

  Public ReadOnly Property PupilID_EthnicGroup_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_EthnicGroup", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' Any stored Guid keeps the field visible in List mode; only Nothing hides it.
            If PupilID_EthnicGroup Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil DOB"

  ''' <summary>
  ''' A nullable date of birth, read through PupilID_PupilLK, feeding both _Formatted and _Visible.
  ''' </summary>
  <VSEditor("tblPupil", "DOB")>
  Public ReadOnly Property PupilID_DOB As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        ' Parsed with CDate, so the literal is interpreted under the current culture.
        Return CDate("01-Jan-2000")
      End If
      Return PupilID_PupilLK?.DOB
    End Get
  End Property

  ''' <summary>
  ''' Follows the same order as the other formatted date: user-supplied text first, then the
  ''' dd-MMM-yy pattern under the UI culture, then "".
  ''' </summary>
  Public ReadOnly Property PupilID_DOB_Formatted As String
    Get
      Dim formattedValue As String = ""
      If UserGetFormattedValue("PupilID_DOB", formattedValue) = True Then
        Return formattedValue
      Else
        If PupilID_DOB.HasValue = True Then
          ' Formatting happens only when HasValue is True, so Value is never read from an empty
          ' nullable.
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB.Value)
        End If
      End If
      Return ""
    End Get
  End Property

  ''' <summary>
  ''' The language key and the literal text are both "DOB", so without a user label the caption
  ''' depends on what XperiosLanguage holds for that key.
  ''' </summary>
  Public ReadOnly Property PupilID_DOB_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_DOB", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("DOB", "DOB")
      End If
    End Get
  End Property

  ''' <summary>
  ''' In List mode with no rule, the field hides when the date of birth is Nothing, including when
  ''' no pupil record is loaded.
  ''' </summary>
  Public ReadOnly Property PupilID_DOB_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            If PupilID_DOB Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Gender"

  ''' <summary>
  ''' Gender is held as a nullable Guid read through PupilID_PupilLK; the view receives the
  ''' identifier.
  ''' </summary>
  <VSEditor("tblPupil", "Gender")>
  Public ReadOnly Property PupilID_Gender As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return PupilID_PupilLK?.Gender
    End Get
  End Property

  Public ReadOnly Property PupilID_Gender_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Gender", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("Gender", "Gender")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Gender_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Gender")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' Is Nothing is the emptiness test here, because a Guid has no empty-string form.
            If PupilID_Gender Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil FirstName"

  ''' <summary>
  ''' The attribute names tblContact.FirstName, not tblPupil, yet the value is still read through
  ''' PupilID_PupilLK like the pupil fields above.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property PupilID_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      End If
      ' Nothing when no pupil record is loaded, which the visibility test below treats as empty.
      Return PupilID_PupilLK?.FirstName
    End Get
  End Property

  Public ReadOnly Property PupilID_FirstName_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_FirstName", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' An empty first name hides the field only in List mode with no explicit rule; in
            ' other modes it stays visible even when empty.
            If PupilID_FirstName = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil AddressLine1"

  ''' <summary>
  ''' The attribute names tblContact.AddressLine1 with a MaxLength of 50, read through
  ''' PupilID_PupilLK.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine1 Value)"
      End If
      Return PupilID_PupilLK?.AddressLine1
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine1_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_AddressLine1", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' Nothing and "" are treated alike, so a missing record hides the line in List mode.
            If PupilID_AddressLine1 = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil AddressLine2"

  ''' <summary>
  ''' Same pattern as AddressLine1, with its own label and visibility keys.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine2 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine2 Value)"
      End If
      Return PupilID_PupilLK?.AddressLine2
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_AddressLine2", labelDsc) = True Then
        Return labelDsc
      Else
        Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' In List mode with no rule, a blank second address line hides only this line; other
            ' fields are unaffected.
            If PupilID_AddressLine2 = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Pupil Town"

  ''' <summary>
  ''' The attribute names tblContact.Town with a MaxLength of 50.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property PupilID_Town As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Town Value)"
      End If
      Return PupilID_PupilLK?.Town
    End Get
  End Property

  Public ReadOnly Property PupilID_Town_Label As String
    Get
      Dim labelDsc As String = ""
      If UserGetLabelDsc("PupilID_Town", labelDsc) = True Then
        Return labelDsc
      Else
        ' The language key and the literal text are both "Town". A user label for "PupilID_Town"
        ' still takes precedence.
        Return XperiosLanguage.GetLanguageString("Town", "Town")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.List Then
            ' Hidden in List mode only when the town is Nothing or "" and no explicit Show rule
            ' exists.
            If PupilID_Town = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

End Class
